Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Asks up to which date the signature-request audit log is purged (entries before that day go).
''' Written from its caller (frmSignReq_AuditLog "purge": OK with dtpPurgeDate's day).
''' </summary>
Public Class frmSignReqAud_Purge
    Inherits XtraForm

    Friend ReadOnly dtpPurgeDate As New DateEdit
    Private ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    Public Sub New()
        Controls.Add(New LabelControl With {.Text = "Purge the log entries made before:", .Location = New Point(12, 15)})
        dtpPurgeDate.SetBounds(12, 36, 200, 20)
        dtpPurgeDate.DateTime = Date.Today.AddMonths(-6)
        btnOK.Text = "OK"
        btnOK.SetBounds(56, 70, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(137, 70, 75, 24)
        Controls.AddRange(New Control() {dtpPurgeDate, btnOK, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(224, 106)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Text = strDVTitleClient
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>A date is needed, and not one after today; the purge is confirmed (A14).</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        If dtpPurgeDate.EditValue Is Nothing OrElse IsDBNull(dtpPurgeDate.EditValue) OrElse dtpPurgeDate.DateTime.Date > Date.Today Then
            dtpPurgeDate.Focus()
            Exit Sub
        End If
        If XtraMessageBox.Show(Me, Message("A14") & " " & dtpPurgeDate.DateTime.ToShortDateString & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
