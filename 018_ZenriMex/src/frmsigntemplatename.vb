' Dialog that asks for a template name: OK rejects a blank or already-used name, otherwise stores
' the trimmed name and the chosen visibility index in public fields and closes with OK.
Imports DevExpress.XtraEditors

Public Class frmsigntemplatename
    Public signtemplatename As String = ""
    ''' <summary>
    ''' Set to the selected visibility index only when OK succeeds.
    ''' </summary>
    Public signtemplatsecurity As Integer = "0"
    Private Sub frmsigntemplatename_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Trimming first means a name of only spaces counts as blank.
            If txtname.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A445"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim dtisTemplateExists As DataTable
            ' Non-admins clash only with templates whose SECURITY is '0' or that they own, while
            ' admins clash with every template of that name.
            If blnIsAdmin = False Then
                ' Doubling apostrophes keeps a name such as O'Neil inside the quoted SQL literal.
                dtisTemplateExists = objDB.cmdDataTable("SELECT TEMPLATEID,TEMPLATENAME FROM SIGNREQUEST_TEMPLATE WHERE (SECURITY='0' AND TEMPLATENAME='" & Replace(txtname.Text.Trim, "'", "''") & "') OR (USERID='" & strUserId & "' AND TEMPLATENAME='" & Replace(txtname.Text.Trim, "'", "''") & "')")
            Else
                dtisTemplateExists = objDB.cmdDataTable("SELECT TEMPLATEID,TEMPLATENAME FROM SIGNREQUEST_TEMPLATE WHERE TEMPLATENAME='" & Replace(txtname.Text.Trim, "'", "''") & "'")
            End If
            ' A matching name keeps the dialog open so the user can enter another.
            If dtisTemplateExists.Rows.Count > 0 Then
                XtraMessageBox.Show(Message("A220"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The fields are filled before DialogResult is set, so the caller can read them once
            ' the dialog closes.
            signtemplatename = txtname.Text.Trim()
            signtemplatsecurity = rdgvisibility.SelectedIndex()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' After an error the dialog stays open with no result set.
            WriteLogError(, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub
End Class
