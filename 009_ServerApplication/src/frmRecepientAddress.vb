' Dialog asking for a recipient email address; Send returns OK only for a trimmed address that
' passes the check, and Cancel returns Cancel.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain

Public Class frmRecepientAddress

    'check whether enter address is valid email address. 
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        If IsValidEmailAddress(txtEmail.Text.Trim) = False Then
            XtraMessageBox.Show(Message("EA18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtEmail.Focus()
            ' Leaving here keeps the dialog open with focus on the field for correction.
            Exit Sub
        End If
        ' Reached only after the check passes, so OK implies an accepted address.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmRecepientAddress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
