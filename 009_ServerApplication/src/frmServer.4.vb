' Serves the server settings form: it exports an export profile's property grid to a file, shows
' and saves several server settings, maintains external users and fills the email capture list.
' The export runs in steps: moving to the export tab fills the profile list, and picking a profile
' loads that profile's grid. The export button then checks both combo boxes and hands off to
' GridExport, which asks for a folder and writes one file in the chosen format. Settings are read
' one value at a time from SERVERSETTINGS, and the version count is saved back through
' UPDATESERVERSETTINGS. Shared state is the connWait dialog, the LockCheckBoxEvent flag and the
' arrParam/arrValue parameter lists.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Principal
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Win32
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports DevExpress.Utils
Imports System.Configuration.Install
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Xml
Imports System.ServiceProcess
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraRichEdit
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraRichEdit.Commands
Imports DVCommon

#End Region

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Veriables"
    ''' <summary>
    ''' Set to True only while check boxes are loaded from the database; Finally always resets it,
    ''' so code can tell a loaded value from a user click.
    ''' </summary>
    Dim LockCheckBoxEvent As Boolean
    ''' <summary>
    ''' Wait dialog shared by GridExport and the profile selection handler; each creates a new one
    ''' and closes and disposes it in Finally.
    ''' </summary>
    Private connWait As DevExpress.Utils.WaitDialogForm
    ''' <summary>
    ''' Receives the grid view being exported so its print options can be set before the document is
    ''' built.
    ''' </summary>
    Private WithEvents dv As DevExpress.XtraGrid.Views.Grid.GridView

    Friend WithEvents tcExportTo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmbExportType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbProfile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents grdExport As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvExport As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtVersion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gvExtUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnEmailDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEmailEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdEmailCapture As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEmailCapture As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnCopyJob As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkExportFileName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMsOfficeSaveLocal As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMsofficeSaveOverride As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Folder picker for the export target; cancelling it skips the whole export, but Finally still
    ''' clears the combo boxes.
    ''' </summary>
    Friend WithEvents FBDRepLocation As System.Windows.Forms.FolderBrowserDialog

#End Region

#Region "Grid Export"

    'Generate report before Export
    Private Sub GridExport(ByVal gdPrint As DevExpress.XtraGrid.GridControl, ByVal ExportType As ExportType)
        Try
            ' Nothing is created or written unless the user confirms a folder.
            If FBDRepLocation.ShowDialog() = Windows.Forms.DialogResult.OK Then


                connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New Size(225, 50), Me)
                connWait.Show()
                Dim FileLoc = FBDRepLocation.SelectedPath

                ' Only the export grid gets the folder prefix, e.g. folder "D:\Out" turns a
                ' DOC_LOCATION of "a.doc" into "D:\Out\a.doc"; the bound table itself is changed,
                ' so the grid shows the new paths as well.
                If gdPrint Is grdExport Then
                    Dim dt As DataTable
                    dt = gdPrint.DataSource
                    For i As Integer = 0 To dt.Rows.Count - 1
                        dt.Rows(i).Item("DOC_LOCATION") = FileLoc & "\" + dt.Rows(i).Item("DOC_LOCATION")
                    Next
                End If

                ' The view's print settings are changed before CreateDocument so the built
                ' document uses them.
                dv = gdPrint.MainView
                dv.OptionsPrint.AutoWidth = True
                dv.AppearancePrint.Row.Options.UseTextOptions = True

                ' The printing system and link are disposed when the Using block ends, after the
                ' file has been written and the message shown.
                Using ps As New DevExpress.XtraPrinting.PrintingSystem(), link As New DevExpress.XtraPrinting.PrintableComponentLink()
                ps.ExportOptions.PrintPreview.ActionAfterExport = DevExpress.XtraPrinting.ActionAfterExport.None

                Dim options As New DevExpress.XtraPrinting.CsvExportOptions

                link.Component = gdPrint
                link.Landscape = True
                link.PrintingSystem = ps
                ' Builds the printable document from the grid; the CSV, PDF, XLS and XLSX exports
                ' below all work from this document.
                link.CreateDocument()

                ps.PreviewFormEx.WindowState = FormWindowState.Normal
                ps.PreviewFormEx.StartPosition = FormStartPosition.CenterScreen
                ps.PreviewFormEx.PrintingSystem.SetCommandVisibility(DevExpress.XtraPrinting.PrintingSystemCommand.Open, DevExpress.XtraPrinting.CommandVisibility.None)
                ps.PreviewFormEx.AutoScroll = False
                ps.ShowPrintStatusDialog = False
                ps.ShowMarginsWarning = False
                ps.PreviewFormEx.PrintControl.ShowPageMargins = False
                ' Each file path is the folder, a backslash, the trimmed ExportFileName resource
                ' and the profile name, plus the extension; with folder "D:\Out" and profile
                ' "Sales", CSV gives "D:\Out\" + resource + "Sales.csv".
                Select Case ExportType
                    Case Is = frmServer.ExportType.CSV

                        ps.ExportToCsv(FileLoc + "\" + My.Resources.ExportFileName.Trim + cmbProfile.Text + ".csv")
                    Case Is = frmServer.ExportType.PDF
                        ps.ExportToPdf(FileLoc + "\" + My.Resources.ExportFileName.Trim + cmbProfile.Text + ".pdf")
                    Case Is = frmServer.ExportType.XLS
                        ps.ExportToXls(FileLoc + "\" + My.Resources.ExportFileName.Trim + cmbProfile.Text + ".xls")
                    Case Is = frmServer.ExportType.XLSX
                        ps.ExportToXlsx(FileLoc + "\" + My.Resources.ExportFileName.Trim + cmbProfile.Text + ".xlsx")

                    ' XML is written from a copy of the bound DataTable, not from the printed
                    ' document, so grid formatting plays no part here.
                    Case Is = frmServer.ExportType.XML
                        Dim dTable As New DataTable
                        dTable = CType(gdPrint.DataSource, DataTable).Copy

                        Dim arrRemoveColumns As New ArrayList

                        ' Column names are collected first and removed afterwards, because
                        ' removing columns by index inside this loop would shift the later
                        ' columns.
                        For IDX As Integer = 0 To dTable.Columns.Count - 1 Step 1
                            If dTable.Columns(IDX).DataType.FullName.ToString = "System.Object" Then
                                arrRemoveColumns.Add(dTable.Columns(IDX).ColumnName)
                            End If
                        Next

                        If arrRemoveColumns.Count > 0 Then
                            For IDX As Integer = 0 To arrRemoveColumns.Count - 1 Step 1
                                dTable.Columns.Remove(arrRemoveColumns.Item(IDX))
                            Next
                        End If

                        ' DataTable.WriteXml needs a table name, and this name becomes the element
                        ' name of each row in the file.
                        dTable.TableName = "Profile"
                        dTable.WriteXml(FileLoc + "\" + My.Resources.ExportFileName.Trim + cmbProfile.Text + ".xml")

                    ' Nothing is written for Report, yet the success message below is still shown.
                    Case Is = frmServer.ExportType.Report

                End Select
                ps.ExportOptions.PrintPreview.ShowOptionsBeforeExport = False
                XtraMessageBox.Show(Message("A270"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using
            End If
            Exit Sub
        Catch ex As IO.IOException
            If Not connWait Is Nothing Then
                connWait.Close()
                connWait.Dispose()
            End If

            XtraMessageBox.Show(ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

            If Not connWait Is Nothing Then
                connWait.Close()
                connWait.Dispose()
            End If
            Exit Sub
        Finally

            ' Runs after every path, including the Exit Sub lines above, so the dialog may already
            ' be closed here from a catch block; the combo boxes are cleared whatever the outcome.
            If Not connWait Is Nothing Then
                connWait.Close()
                connWait.Dispose()
            End If

            cmbProfile.Text = ""
            cmbExportType.Text = ""

        End Try
    End Sub
#End Region

#Region "btnExportTo_Click"

    Private Sub btnExportTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportTo.Click
        Try

            ' Both a profile and an export type must be chosen; an empty text in either stops the
            ' export with a warning.
            If cmbProfile.Text = "" Or cmbExportType.Text = "" Then
                XtraMessageBox.Show(Message("A268"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If Not grdExport.DataSource Is Nothing Then
                ' The combo box's SelectedIndex is passed as ExportType, so the order of its items
                ' must match the values of that enumeration.
                GridExport(grdExport, cmbExportType.SelectedIndex)
            Else
                XtraMessageBox.Show(Message("A269"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub
#End Region
#Region "Page Changed Event"
    ''' <summary>
    ''' Runs before the tab switch, so the profile list is refilled each time the export tab is
    ''' about to open.
    ''' </summary>
    Private Sub tcProfileProperty_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles tcProfileProperty.SelectedPageChanging
        Try
            If e.Page.Name = tcExportTo.Name Then
                FillProfile(cmbProfile)
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

#End Region

#Region "Email Export Profile"
    Private Sub cmbProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfile.SelectedIndexChanged
        Try
            Dim dt As New DataTable
            connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New Size(225, 50), Me)
            connWait.Show()

            ' Clearing the columns before binding lets the grid build new columns from the schema
            ' of the newly loaded table.
            dt = ExportProfileProperty()
            gvExport.Columns.Clear()
            grdExport.DataSource = dt
            gvExport.RowHeight = 30


        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

            If Not connWait Is Nothing Then
                connWait.Close()

                connWait.Dispose()
            End If

        Finally
            If Not connWait Is Nothing Then
                connWait.Close()

                connWait.Dispose()
            End If

        End Try
    End Sub
#End Region


#Region "Popup of CheckEdit"
    Private Sub chkUser_Properties_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If


        End Try
    End Sub

#End Region

#Region "MS Office Integration Settings"

    Private Sub GetMSOfficeIntegrationSettings()
        Try
            LockCheckBoxEvent = True
            ' CBool accepts "True"/"False" and numeric text such as "1" or "0"; a null or other
            ' value throws, which is logged. If the first query fails, the second box is not set.
            Me.chkMsOfficeSaveLocal.Checked = CBool(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='MSOFFICERMVLOCALSAVE'", False))
            Me.chkMsofficeSaveOverride.Checked = CBool(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='MSOFFICESAVEOVERRIDE'", False))

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        Finally
            LockCheckBoxEvent = False
        End Try
    End Sub

#End Region

#Region "Export File Name With Version"

    Private Sub ExportfileNamewithVer()
        Try
            LockCheckBoxEvent = True
            ' Same conversion rules as the MS Office settings: a value that CBool cannot convert
            ' is logged and the box keeps its state.
            Me.chkExportFileName.Checked = CBool(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FILENAMEWITHVER'", False))
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        Finally
            LockCheckBoxEvent = False
        End Try
    End Sub
#End Region

#Region "Get Version Clean Up Information"
    Private Sub getVersionDelInfo()
        Try
            ' The stored value must fit in a 16-bit integer; text outside -32768 to 32767, or text
            ' that is not numeric, throws and leaves the box unchanged.
            Me.txtVersion.Text = Convert.ToInt16(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='VERDEL'", False))
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

#End Region

#Region "Save Version Clean Up Setting"
    ''' <summary>
    ''' Saves on every key release, so typing "12" stores 1 and then 12.
    ''' </summary>
    Private Sub txtVersion_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVersion.KeyUp
        Try
            ' Empty or non-numeric text throws here, so nothing is saved and the error is only
            ' logged; negative numbers reach the Else branch instead.
            If Convert.ToInt16(txtVersion.Text.ToString.Trim) >= 0 Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                arrParam.Clear()
                arrValue.Clear()
                ' Parameter names and values are matched by position in the two lists, so each Add
                ' pair must stay in step.
                arrParam.Add("TAGNAME")
                arrValue.Add("VERDEL")
                arrParam.Add("TAGVAL")
                arrValue.Add(Convert.ToInt16(txtVersion.Text.ToString.Trim))
                arrParam.Add("TAGPARAM")
                arrValue.Add(DBNull.Value)
                objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)

            Else
                XtraMessageBox.Show(Message("A271"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Reloads the last saved value so the rejected negative number does not stay in
                ' the box.
                getVersionDelInfo()
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try

    End Sub

#End Region

#Region "Create New Extern user"
    Private Sub btnNewExtUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewExtUser.Click
        Try
            ' Outside trial mode the EKey# registry value must be greater than 1; if the key is
            ' missing, OpenSubKey returns Nothing and the call throws, which is logged.
            If blnTrail = False Then
                If Convert.ToInt16(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("EKey#")) <= 1 Then
                    XtraMessageBox.Show(Me, Message("UL10"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
            ' A new user is refused once the number of existing external users reaches the allowed
            ' count.
            If noExternalUserCreated() >= strNoOfUsers_External Then

                XtraMessageBox.Show(Me, Message("GU18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If


            Dim obj = New FrmExternalUser(1, "", "")
            ' The list is reloaded only when the dialog returns OK; the dialog is disposed either
            ' way unless ShowDialog throws.
            If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
                FillExternalUser()
            End If
            obj.Dispose()

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub
#End Region

#Region "Edit extern user"
    Private Sub btnExditExtUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExditExtUser.Click
        Try
            If gvExtUser.SelectedRowsCount > 0 Then
                Dim obj = New FrmExternalUser(2, strUserId, gvExtUser.GetFocusedRowCellValue("USERID"))

                ' The focused position is saved before reloading and restored afterwards; this is
                ' a row position, so it points to another user if the reloaded order changes.
                Dim irow As Integer = gvExtUser.FocusedRowHandle
                If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
                    FillExternalUser()
                    gvExtUser.FocusedRowHandle = irow
                End If
                obj.Dispose()
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

#End Region

#Region "Update disabled in db"

    Private Sub btnDelExtUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelExtUser.Click
        Try
            If gvExtUser.SelectedRowsCount > 0 Then
                ' The default button is No (Button2), so pressing Enter does not delete.
                If XtraMessageBox.Show(Message("GU2"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim sUid As String = gvExtUser.GetFocusedRowCellValue("USERID")

                    arrParam = New ArrayList()
                    arrValue = New ArrayList()

                    arrParam.Add("UID")
                    arrValue.Add(sUid)

                    ' The user is passed by the focused row's USERID, and the list is reloaded so
                    ' the grid shows the result.
                    objDB.storeProcedureNonQuery("DELEXTUSER", arrParam, arrValue)
                    FillExternalUser()
                End If
            End If
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

#End Region
#Region "Email Capture"
    Private Sub getEmailCapture()
        Try
            Dim dt As New DataTable

            Dim Keys As New ArrayList
            Dim Vals As New ArrayList

            ' Empty key and value lists call the procedure with no parameters.
            dt = objDB.storeProcedureDataTable("GET_EMAILCAPTURELIST", Keys, Vals, Nothing)

            ' Edit, delete and copy stay disabled while the list is empty, so they never act
            ' without a row.
            If dt.Rows.Count = 0 Then
                btnEmailDelete.Enabled = False
                btnEmailEdit.Enabled = False
                btnCopyJob.Enabled = False
            Else
                btnEmailEdit.Enabled = True
                btnEmailDelete.Enabled = True
                btnCopyJob.Enabled = True
            End If

            gdEmailCapture.DataSource = dt
            ' Every column named here must exist in the procedure's result; a missing name throws,
            ' and the settings after it are skipped and the error logged.
            gvEmailCapture.Columns("EMAILCAPTUREID").Visible = False
            gvEmailCapture.Columns("LASTRUNONLOCALMACHINE").Visible = False
            gvEmailCapture.Columns("EMAILINTERVALTIME").Visible = False

            gvEmailCapture.Columns("NAME").Caption = My.Resources.frmServer_gvemailCapture_Name
            gvEmailCapture.Columns("DESCRIPTION").Caption = My.Resources.frmServer_gvemailCapture_Description
            gvEmailCapture.Columns("ISENABLE").Caption = My.Resources.frmServer_gvEmailCapture_Enabled
            gvEmailCapture.Columns("OUTBOXFOLDER").Caption = My.Resources.frmServer_gvemailCapture_Type

            gvEmailCapture.Columns("NAME").Width = 110
            gvEmailCapture.Columns("DESCRIPTION").Width = 185
            gvEmailCapture.Columns("ISENABLE").Width = 50
            gvEmailCapture.Columns("OUTBOXFOLDER").Width = 180

            gvEmailCapture.Columns("NAME").OptionsColumn.AllowEdit = False
            gvEmailCapture.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            gvEmailCapture.Columns("OUTBOXFOLDER").OptionsColumn.AllowEdit = False
            gvEmailCapture.Columns("OAUTH2CONNECTED").Visible = False
            gvEmailCapture.Columns("OAUTH2DATA").Visible = False
            gvEmailCapture.Columns("MAILSERVERTYPE").Visible = False
            ' Focuses the last row, e.g. five rows give handle 4.
            gvEmailCapture.FocusedRowHandle = dt.Rows.Count - 1
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

#End Region

End Class
