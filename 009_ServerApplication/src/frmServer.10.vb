' Handles the server settings form's events for several tabs. Check boxes and a radio group save
' server settings through the UPDATESERVERSETTINGS stored procedure, or save a value to the
' registry. A user-group listing is loaded through the REPORTS procedure, styled and printed, and
' a background image is painted scaled and centred. Data export jobs are listed in a grid that
' joins database rows with their Windows Task Scheduler tasks, and the New and Edit dialogs reload
' that grid. The handlers share form-level state: the reused arrParam/arrValue lists, the
' LockCheckBoxEvent flag that holds back saving while boxes are set in code, and Show_Error, which
' decides whether caught errors also open a message box.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO.Path
Imports System.ServiceProcess
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Data.SqlClient

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Shape
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Columns.GridColumn
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.ListBoxControl
Imports MelranexBL
Imports DVCommon
Imports Microsoft.Win32.TaskScheduler

Imports System.Xml.Xsl
Imports System.Management
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraSplashScreen
Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Drop image display part 1"

#Region "Properties"

    ''' <summary>
    ''' Multiplier applied to both the width and the height of the background image in
    ''' grpAbout_Paint; the centring offsets there are computed from the same scaled size.
    ''' </summary>
    Dim scaleFactor As Double 'Image scaling factor
    Friend WithEvents grpAbout As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gvUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents chkUserGroupList As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents lblGrpUserListing As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdgSigningInterface As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnEditDataExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdDataExport As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDataExport As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Added to gdDataExport's repository items each time FillDataExport runs.
    ''' </summary>
    Private WithEvents rephypSetTask As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Private WithEvents repRunAt As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents repStatus As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

    ''' <summary>
    ''' Saves the spin editor's value as SPLITSCHBACKUP under the server key in HKEY_LOCAL_MACHINE,
    ''' but only while blnBkSets is True, so changes made while that flag is False are not saved.
    ''' The key is opened for writing, which needs rights to that hive. If the key is absent,
    ''' OpenSubKey returns Nothing and SetValue throws; the catch logs that error.
    ''' </summary>
    Private Sub spSchBackUp_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spSchBackUp.EditValueChanged
        Try
            If blnBkSets = True Then
                Dim regLM As Microsoft.Win32.RegistryKey
                regLM = Microsoft.Win32.Registry.LocalMachine
                Dim regKey As Microsoft.Win32.RegistryKey
                regKey = regLM.OpenSubKey("Software\Melranex\DVSB\Server", True)
                regKey.SetValue("SPLITSCHBACKUP", spSchBackUp.EditValue)
            End If
        Catch ex As Exception
            ModMain.WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkExportFileName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExportFileName.CheckedChanged
        Try
            ' Unlike the other check-box handlers here, this one uses up the lock: it resets
            ' LockCheckBoxEvent to False, so only the next CheckedChanged is skipped and later
            ' changes are saved.
            If LockCheckBoxEvent = True Then
                LockCheckBoxEvent = False
                Exit Sub
            End If
            arrParam = New ArrayList
            arrValue = New ArrayList
        arrParam.Clear()
        arrValue.Clear()
        ' The two lists are parallel, so a parameter name and its value are paired by position;
        ' the Add calls must stay in the same order in both lists.
        arrParam.Add("TAGNAME")
        arrValue.Add("FILENAMEWITHVER")
        arrParam.Add("TAGVAL")
        If chkExportFileName.Checked = True Then
            ' Saved as mixed-case "True"/"False", while the Office settings below are saved as
            ' "TRUE"/"FALSE"; whatever reads FILENAMEWITHVER back sees this casing.
            arrValue.Add("True")
        Else
            arrValue.Add("False")
        End If
        arrParam.Add("TAGPARAM")
        ' TAGPARAM is sent as a database null rather than an empty string.
        arrValue.Add(System.DBNull.Value)
        objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)

        Catch ex As Exception
            ModMain.WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Makes every row whose first column holds "UR0001" bold, using the view's current row font as
    ''' the base so size and family stay the same. Errors here go to the event log, not the log
    ''' file.
    ''' </summary>
    Private Sub gvConcUser_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvConcUser.CustomDrawCell
        Try

            Dim bool As Boolean = False
            If gvConcUser.GetRowCellValue(e.RowHandle, gvConcUser.Columns(0)) = "UR0001" Then
                bool = True
            End If
            If bool Then
                Dim defaultrowfont As Font = gvConcUser.PaintAppearance.Row.Font
                e.Appearance.Font = New Font(defaultrowfont, FontStyle.Bold)
            End If
        Catch ex As Exception

            WriteLogError(LogLocation.EventLog, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Builds the user-group listing from the check boxes, fills the report grid, groups and styles
    ''' it, then sends it to Grid_Print with the label text as the title.
    ''' </summary>
    Private Sub btnUserGroupListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserGroupListing.Click
        Try
            Dim DtReportListing As New DataTable
            Dim ArrParam As New ArrayList
            Dim ArrValue As New ArrayList
            ArrParam.Add("REPORTTYPE")
            ArrValue.Add(10)
            ArrParam.Add("CONDITION")
            Dim strGet As String = ""
            ' Joins the values of the checked items with commas and no spaces; for example,
            ' checked items with values 3 and 7 give "3,7". If nothing is checked, CONDITION is
            ' sent as an empty string.
            For i As Integer = 0 To chkUserGroupList.Properties.Items.Count - 1
                If chkUserGroupList.Properties.Items(i).CheckState = CheckState.Checked Then
                    If strGet = String.Empty Then
                        strGet = CType(chkUserGroupList.Properties.Items(i), DevExpress.XtraEditors.Controls.ListBoxItem).Value
                    Else
                        strGet = strGet + "," + CType(chkUserGroupList.Properties.Items(i), DevExpress.XtraEditors.Controls.ListBoxItem).Value
                    End If
                End If
            Next
            ArrValue.Add(strGet)
            ' The data source and columns are cleared before rebinding so the grid builds its
            ' columns afresh from the returned table instead of keeping those of an earlier
            ' report.
            grdReport.DataSource = Nothing
            gvReport.Columns.Clear()
            DtReportListing = objDB.storeProcedureDataTable("REPORTS", ArrParam, ArrValue, Nothing)
            grdReport.DataSource = DtReportListing
            grdReport.RefreshDataSource()
            ' These lookups expect the REPORTS result to contain GROUPNAME, USERNAME, FULLNAME and
            ' USERDESC. A missing column yields Nothing, and setting its caption throws into the
            ' catch below, so no print happens.
            gvReport.Columns("GROUPNAME").Caption = My.Resources.rpt_groupName
            gvReport.Columns("USERNAME").Caption = My.Resources.frmUserLog_UserName
            gvReport.Columns("FULLNAME").Caption = My.Resources.frmServer_gvUsers_Col_FULLNAME_Cap
            gvReport.Columns("USERDESC").Caption = My.Resources.rpt_UserDesc

            ' Grouping by GROUPNAME with a Count group summary shows each group header followed by
            ' its row count, for example " (4)".
            gvReport.Columns("GROUPNAME").GroupIndex = 0
            gvReport.GroupSummary.Clear()
            Dim item As GridGroupSummaryItem = gvReport.GroupSummary.Add()
            item.FieldName = "GROUPNAME"
            item.SummaryType = SummaryItemType.Count
            item.Tag = 1
            item.DisplayFormat = " ({0})"
            gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            ' Footer total under the second visible-order column, formatted with thousands
            ' separators, for example 1,250.
            gvReport.Columns(1).SummaryItem.SetSummary(SummaryItemType.Count, My.Resources.TotalFiles + " {0:n0}")
            For i As Integer = 0 To gvReport.Columns.Count - 1
                gvReport.Columns(i).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Next
            gvReport.OptionsPrint.UsePrintStyles = True
            gvReport.OptionsPrint.PrintHeader = True
            gvReport.OptionsPrint.PrintFooter = True
            gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.HeaderPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            gvReport.Appearance.HeaderPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.HeaderPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.HeaderPanel.BackColor2 = Color.AntiqueWhite
            gvReport.Appearance.HeaderPanel.Options.UseBackColor = True
            gvReport.Appearance.HeaderPanel.Options.UseFont = True
            gvReport.AppearancePrint.HeaderPanel.Options.UseFont = True
            gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.FooterPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.FooterPanel.TextOptions.HAlignment = HorzAlignment.Center
            gvReport.Appearance.FooterPanel.Options.UseFont = True
            gvReport.Appearance.FooterPanel.Options.UseTextOptions = True
            gvReport.AppearancePrint.FooterPanel.Options.UseFont = True
            gvReport.AppearancePrint.FooterPanel.Options.UseTextOptions = True
            gvReport.Appearance.FooterPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.FooterPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.FooterPanel.BackColor2 = Color.AntiqueWhite
            gvReport.AppearancePrint.FooterPanel.Options.UseBackColor = True
            gvReport.Appearance.FooterPanel.Options.UseBackColor = True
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
            ' Called only after all the view and print appearances are set, so the printed copy
            ' uses the styles above.
            Grid_Print(grdReport, lblGrpUserListing.Text, "")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the OCR display on demand; failures are written to the log file rather than shown.
    ''' </summary>
    Private Sub btnOCRrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOCRrefresh.Click
        Try
            Display_OCR()
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the resource image scaled by scaleFactor and centred in the group box. A new Bitmap is
    ''' built on each paint.
    ''' </summary>
    Private Sub grpAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grpAbout.Paint
        Try
            Dim originalImage As New Bitmap(My.Resources.DVBackground)
            ' Calculate the position to place the image to center it
            Dim xPos As Integer = CInt((grpAbout.Width - originalImage.Width * scaleFactor) / 2)
            Dim yPos As Integer = CInt((grpAbout.Height - originalImage.Height * scaleFactor) / 2)

            ' Define the destination rectangle with scaled dimensions
            Dim destRect As New Rectangle(xPos, yPos, CInt(originalImage.Width * scaleFactor), CInt(originalImage.Height * scaleFactor))

            ' Draw the scaled image within the destination rectangle
            e.Graphics.DrawImage(originalImage, destRect)
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try


    End Sub

    ''' <summary>
    ''' The enabling of the local-save box is done before the lock check, so the UI stays consistent
    ''' even when saving is held back. Here LockCheckBoxEvent is read but not reset.
    ''' </summary>
    Private Sub chkMsofficeSaveOverride_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMsofficeSaveOverride.CheckedChanged
        If chkMsofficeSaveOverride.Checked Then
            chkMsOfficeSaveLocal.Enabled = True
        Else
            chkMsOfficeSaveLocal.Enabled = False
            ' Unchecking the local-save box here raises its own CheckedChanged, if it was checked,
            ' and that handler runs and saves at once.
            chkMsOfficeSaveLocal.Checked = False
        End If

        Try
            If LockCheckBoxEvent = True Then
                Exit Sub
            End If
            ''Update Override
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Clear()
            arrValue.Clear()
            arrParam.Add("TAGNAME")
            arrValue.Add("MSOFFICESAVEOVERRIDE")
            arrParam.Add("TAGVAL")
            If chkMsofficeSaveOverride.Checked = True Then
                arrValue.Add("TRUE")
            Else
                arrValue.Add("FALSE")
            End If
            arrParam.Add("TAGPARAM")
            arrValue.Add(System.DBNull.Value)
            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)

            ' The explicit FALSE write covers the cases where the local box's handler did not
            ' save: it was already unchecked, so no event fired, or the lock held it back. After
            ' this, the stored local-save preference is FALSE whenever the override is off.
            If chkMsofficeSaveOverride.Checked = False Then
                'Clear chkMsOfficeSaveLocal preference
                arrParam.Clear()
                arrValue.Clear()
                arrParam.Add("TAGNAME")
                arrValue.Add("MSOFFICERMVLOCALSAVE")
                arrParam.Add("TAGVAL")
                arrValue.Add("FALSE")
                arrParam.Add("TAGPARAM")
                arrValue.Add(System.DBNull.Value)
                objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)
            End If

        Catch ex As Exception
            ModMain.WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the local-save preference as "TRUE"/"FALSE" unless LockCheckBoxEvent is set. It can
    ''' also be triggered by the override handler unchecking this box.
    ''' </summary>
    Private Sub chkMsOfficeSaveLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMsOfficeSaveLocal.CheckedChanged
        Try
            If LockCheckBoxEvent = True Then
                Exit Sub
            End If
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Clear()
            arrValue.Clear()
            arrParam.Add("TAGNAME")
            arrValue.Add("MSOFFICERMVLOCALSAVE")
            arrParam.Add("TAGVAL")
            If chkMsOfficeSaveLocal.Checked = True Then
                arrValue.Add("TRUE")
            Else
                arrValue.Add("FALSE")
            End If
            arrParam.Add("TAGPARAM")
            arrValue.Add(System.DBNull.Value)
            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)

        Catch ex As Exception
            ModMain.WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is saved as WEB and any other index as DESKTOP, including −1 when nothing is
    ''' selected. No lock flag is checked, so selections set in code are saved too.
    ''' </summary>
    Private Sub RdgSigningInterface_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdgSigningInterface.SelectedIndexChanged
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Clear()
            arrValue.Clear()
            arrParam.Add("TAGNAME")
            arrValue.Add("SIGNING_INTERFACE")
            arrParam.Add("TAGVAL")
            If rdgSigningInterface.SelectedIndex = 0 Then
                arrValue.Add("WEB")
            Else
                arrValue.Add("DESKTOP")
            End If
            arrParam.Add("TAGPARAM")
            arrValue.Add(System.DBNull.Value)
            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Applies the scheduled backup path only when the text is not blank after trimming. e.Cancel
    ''' is never set, so focus can always leave the box.
    ''' </summary>
    Private Sub txtBackupSchLoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBackupSchLoc.Validating
        Try
            If Not txtBackupSchLoc.Text.Trim = "" Then
                setSchdBackuppath()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry dialog in new-entry mode with id 0 and reloads the job grid only when the
    ''' dialog returns OK; the dialog is disposed once it closes.
    ''' </summary>
    Private Sub btnNewDataExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewDataExport.Click
        Try
            Dim frmNew As New frmDataExportEntry(frmDataExportEntry.OpenMode.NewEntry, 0)
            If frmNew.ShowDialog() = DialogResult.OK Then
                FillDataExport()
            End If
            frmNew.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no row is selected. The job id passed to the dialog comes from the focused
    ''' row's JOBID cell.
    ''' </summary>
    Private Sub btnEditDataExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditDataExport.Click
        Try
            If gvDataExport.SelectedRowsCount > 0 Then
                Dim frmEdit As New frmDataExportEntry(frmDataExportEntry.OpenMode.EditEntry, CInt(gvDataExport.GetFocusedRowCellValue("JOBID")))
                If frmEdit.ShowDialog() = DialogResult.OK Then
                    FillDataExport()
                End If
                frmEdit.Dispose()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell or a row indicator goes through the Edit button, so it follows
    ''' the same path and checks as a button click.
    ''' </summary>
    Private Sub gdDataExport_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gdDataExport.DoubleClick
        Dim info As GridHitInfo = New GridHitInfo
        Try
            ' The event args are cast to MouseEventArgs; a right-button double-click is ignored.
            If CType(e, MouseEventArgs).Button = MouseButtons.Right Then Exit Sub
            info = gvDataExport.CalcHitInfo(New Point(CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y))
            ' The hit test is compared by its enum name, so double-clicks on headers, group rows
            ' or empty space do nothing.
            If info.HitTest.ToString = "RowCell" OrElse info.HitTest.ToString = "RowIndicator" Then
                btnEditDataExport.PerformClick()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the export jobs, adds each job's Task Scheduler details as four extra columns, and
    ''' then binds and sets up the grid.
    ''' </summary>
    Private Sub FillDataExport()
        Try
            Dim objExportBL As New MelranexBL.DataExport
            Dim drJobs As DataTable = objExportBL.GetDataExportJobsData(MelranexBL.DataFillFormat.FullDetails)
            ' These columns are not in the loaded table; they are filled per row below from the
            ' scheduled task.
            drJobs.Columns.Add("RUNAT", Type.GetType("System.String"))
            drJobs.Columns.Add("LASTRUN", Type.GetType("System.DateTime"))
            drJobs.Columns.Add("NEXTRUN", Type.GetType("System.DateTime"))
            drJobs.Columns.Add("STATUS", Type.GetType("System.Boolean"))
            Dim dr As DataRow
            ' The counter is an Int16, so a table with more than 32,767 rows overflows it; the
            ' exception is logged and the grid is left as it was.
            For i As Int16 = 0 To drJobs.Rows.Count - 1 Step 1
                dr = drJobs.Rows(i)
                ' The task is looked up by DataExportJobPrefix joined to the job name, so renaming
                ' a job without its task makes it show as unscheduled.
                Dim infoJob As JobDetails = GetDataExportRunAt(DataExportJobPrefix & drJobs.Rows(i).Item("JOBNAME"))
                If infoJob Is Nothing Then
                    ' A job with no task, or one whose lookup failed, shows "Set Task..." in the
                    ' Run At column with empty run times and status.
                    dr("RUNAT") = "Set Task..."
                    dr("LASTRUN") = DBNull.Value
                    dr("NEXTRUN") = DBNull.Value
                    dr("STATUS") = DBNull.Value
                    infoJob = Nothing
                Else
                    dr("RUNAT") = infoJob.Trigger
                    dr("LASTRUN") = infoJob.LastRun
                    dr("NEXTRUN") = infoJob.NextRun
                    dr("STATUS") = infoJob.Status
                    infoJob = Nothing
                End If
            Next
            ' Accepting changes marks the added values as original data, so the table does not
            ' report them as pending edits.
            drJobs.AcceptChanges()
            gdDataExport.DataSource = drJobs
            ' The columns are rebuilt from the table on each refresh; the settings below rely on
            ' the table holding JOBID, EXPORTTO, SOURCE, VERSIONING and LASTFILEMODTIME, as well
            ' as the added columns.
            gvDataExport.PopulateColumns()
            ' The view is editable, but the per-column settings below leave only RUNAT open for
            ' editing.
            gvDataExport.OptionsBehavior.Editable = True

            gvDataExport.Columns("JOBID").Visible = False
            gvDataExport.Columns("JOBNAME").Visible = True
            gvDataExport.Columns("EXPORTTO").Visible = False
            gvDataExport.Columns("SOURCE").Visible = False
            gvDataExport.Columns("VERSIONING").Visible = False
            gvDataExport.Columns("LASTFILEMODTIME").Visible = False
            gvDataExport.Columns("RUNAT").Visible = True
            gvDataExport.Columns("LASTRUN").Visible = True
            gvDataExport.Columns("NEXTRUN").Visible = True
            gvDataExport.Columns("JOBNAME").VisibleIndex = 0
            gvDataExport.Columns("RUNAT").VisibleIndex = 1
            gvDataExport.Columns("LASTRUN").VisibleIndex = 2
            gvDataExport.Columns("NEXTRUN").VisibleIndex = 3
            gvDataExport.Columns("STATUS").VisibleIndex = 4

            gvDataExport.Columns("JOBNAME").Caption = My.Resources.GridCap_JobName
            gvDataExport.Columns("RUNAT").Caption = My.Resources.GridCap_RunAt
            gvDataExport.Columns("LASTRUN").Caption = My.Resources.GridCap_Last_Run
            gvDataExport.Columns("NEXTRUN").Caption = My.Resources.GridCap_Next_Run
            gvDataExport.Columns("STATUS").Caption = My.Resources.GridCap_Status

            gvDataExport.Columns("JOBNAME").Width = 95
            gvDataExport.Columns("RUNAT").Width = 125
            gvDataExport.Columns("LASTRUN").Width = 115
            gvDataExport.Columns("NEXTRUN").Width = 115
            gvDataExport.Columns("STATUS").Width = 50

            ' Format "g" shows the short date followed by the short time in the current culture.
            gvDataExport.Columns("LASTRUN").DisplayFormat.FormatType = FormatType.DateTime
            gvDataExport.Columns("LASTRUN").DisplayFormat.FormatString = "g"
            gvDataExport.Columns("NEXTRUN").DisplayFormat.FormatType = FormatType.DateTime
            gvDataExport.Columns("NEXTRUN").DisplayFormat.FormatString = "g"

            gvDataExport.Columns("JOBNAME").OptionsColumn.AllowEdit = False
            gvDataExport.Columns("RUNAT").OptionsColumn.AllowEdit = True
            gvDataExport.Columns("LASTRUN").OptionsColumn.AllowEdit = False
            gvDataExport.Columns("NEXTRUN").OptionsColumn.AllowEdit = False
            gvDataExport.Columns("STATUS").OptionsColumn.AllowEdit = False

            gdDataExport.RepositoryItems.Add(rephypSetTask)
            gdDataExport.RepositoryItems.Add(repRunAt)
            gdDataExport.RepositoryItems.Add(repStatus)

            objExportBL.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the last run, next run, enabled flag and a text description of the triggers for the
    ''' named scheduled task. It returns Nothing both when no such task exists and when the lookup
    ''' throws, so callers treat the two cases the same.
    ''' </summary>
    Private Function GetDataExportRunAt(ByVal jobName As String) As JobDetails
        Try
            ' TaskService connects to the Task Scheduler on the local machine.
            Dim tskSvc As New TaskService
            Dim tskDef As Microsoft.Win32.TaskScheduler.Task
            tskDef = tskSvc.GetTask(jobName)
            If tskDef IsNot Nothing Then
                Dim jDet As New JobDetails
                jDet.LastRun = tskDef.LastRunTime
                jDet.NextRun = tskDef.NextRunTime
                ' Status holds whether the task is enabled, not the result of its last run.
                jDet.Status = tskDef.Enabled
                jDet.Trigger = tskDef.Definition.Triggers.ToString
                tskDef = Nothing
                Return jDet
            Else
                Return Nothing
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
            Return Nothing
        End Try
    End Function

#End Region

End Class
