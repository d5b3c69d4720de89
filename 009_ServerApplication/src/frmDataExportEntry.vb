''' <summary>Creates (NewEntry) or edits a data-export job: its name, the vault folder exported, the target folder and versioning (DATAEXPORTJOBS).</summary>
Public Class frmDataExportEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum OpenMode
        NewEntry
        EditEntry
    End Enum

    Private ReadOnly intJobId As Integer
    Friend WithEvents txtJobName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSource As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtExportTo As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkVersioning As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New(ByVal mode As OpenMode, ByVal jobId As Integer)
        intJobId = If(mode = OpenMode.EditEntry, jobId, 0)
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"Job name:", txtJobName}, New Object() {"Export from:", txtSource}, New Object() {"Export to:", txtExportTo}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 2), .Size = New Size(90, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(105, y) : box.Size = New Size(300, 22)
            Controls.Add(box)
            y += 30
        Next
        chkVersioning.Properties.Caption = "Export every version" : chkVersioning.Location = New Point(105, y) : chkVersioning.Size = New Size(200, 22)
        btnSave.Text = "Save" : btnSave.Location = New Point(249, y + 32) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(330, y + 32) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {chkVersioning, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, y + 70)
        Text = strDVTitleServer
        If intJobId <> 0 Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("GET_DATAEXPORTJOB", New ArrayList From {"JOBID"}, New ArrayList From {intJobId})
            If dt.Rows.Count > 0 Then
                txtJobName.Text = CStr(dt.Rows(0)("JOBNAME"))
                txtSource.Text = If(IsDBNull(dt.Rows(0)("SOURCE")), "", CStr(dt.Rows(0)("SOURCE")))
                txtExportTo.Text = If(IsDBNull(dt.Rows(0)("EXPORTTO")), "", CStr(dt.Rows(0)("EXPORTTO")))
                chkVersioning.Checked = CBool(dt.Rows(0)("VERSIONING"))
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If txtJobName.Text.Trim = "" OrElse txtExportTo.Text.Trim = "" Then
                txtJobName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("SAVE_DATAEXPORTJOB", New ArrayList From {"JOBID", "JOBNAME", "SOURCE", "EXPORTTO", "VERSIONING"},
                New ArrayList From {intJobId, txtJobName.Text.Trim, txtSource.Text.Trim, txtExportTo.Text.Trim, If(chkVersioning.Checked, 1, 0)})
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
