' Lets the user name a new scan setting and pick an existing one from a lookup list, then close
' the dialog with OK or Cancel. On load, every SCAN_SETTING row is read into a dataset, a blank
' placeholder with ID "-1" is put first, and the table is bound to the lookup by SCAN_SETTING_ID.
' The OK handler checks the typed name before setting the dialog result. The lookup's change
' handler keeps scanid in step with the chosen ID.
Imports System.Data.SqlClient
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors.Controls
Imports ZenriMex.MainModule

Public Class frmNewScanSettings
    ''' <summary>
    ''' Holds the loaded scan settings table that the lookup uses as its data source.
    ''' </summary>
    Dim dsscansettings As New DataSet
    ''' <summary>
    ''' ID of the selected setting as a string; "-1" means the blank entry.
    ''' </summary>
    Dim scanid As String
    Private Sub NewScanSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(Me)
            SKINSETTINGS(strSkinName, objMain.DefaultLookAndFeel_Skins)
            Text = strDVTitleClient & "- " & Text

            Dim dataRow As DataRow
            Dim dataColumn(1) As DataColumn
            Dim colLki As DevExpress.XtraEditors.Controls.LookUpColumnInfo

            objDB.cmdDataset("SELECT * FROM SCAN_SETTING ORDER BY SCANSETTINGNAME", dsscansettings, Nothing)
            ' Adds a placeholder row so that no setting can be chosen. Inserting it at index 0
            ' puts it above the rows sorted by the query.
            dataRow = dsscansettings.Tables(0).NewRow()
            dataRow("SCAN_SETTING_ID") = "-1"
            dataRow("SCANSETTINGNAME") = " "
            dsscansettings.Tables(0).Rows.InsertAt(dataRow, 0)

            dsscansettings.Tables(0).TableName = "DTSCANSETTING"
            dataColumn(0) = dsscansettings.Tables(0).Columns(0)
            dsscansettings.Tables(0).PrimaryKey = dataColumn
            lkpscansettings.Properties.DataSource = dsscansettings.Tables(0)
            lkpscansettings.Properties.DisplayMember = "SCANSETTINGNAME"
            lkpscansettings.Properties.ValueMember = "SCAN_SETTING_ID"


            lkpscansettings.Properties.DataSource = dsscansettings.Tables(0)
            lkpscansettings.Properties.DisplayMember = "SCANSETTINGNAME"
            lkpscansettings.Properties.ValueMember = "SCAN_SETTING_ID"

            colLki = New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SCANSETTINGNAME", 0)
            lkpscansettings.Properties.Columns.Add(colLki)

            ' Row 0 is the placeholder inserted above, so the lookup opens on the blank entry and
            ' scanid starts as "-1".
            If dsscansettings.Tables(0).Rows.Count <> 0 Then
                scanid = CStr(dsscansettings.Tables(0).Rows(0).Item(0))
            Else
                scanid = "-1"
            End If
            lkpscansettings.EditValue = scanid
            txtnName.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try

            If txtnName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A236"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf CStr(objDB.cmdExecuteScalar("SELECT SCANSETTINGNAME FROM SCAN_SETTING WHERE UPPER(SCANSETTINGNAME)='" & Replace(Trim(txtnName.Text.ToString.ToUpper), "'", "''") & "'", False)) <> CStr(-1) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A247"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Both failed checks exit before this line, so the form stays open until a valid name
            ' is given.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lkpscansettings_EditValueChanged(sender As Object, e As EventArgs) Handles lkpscansettings.EditValueChanged
        ' EditValue holds the ValueMember, so this stores the chosen ID, not its display name.
        scanid = CStr(lkpscansettings.EditValue)
    End Sub
End Class
