''' <summary>
''' Dialog titled with the server title; OK returns DialogResult.OK for the caller to read the radio
''' choice and checkbox.
''' </summary>
Public Class frmUninstaller

    Private Sub frmMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = DVCommon.ModMain.strDVTitleServer
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub rgUnistall_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgUnistall.SelectedIndexChanged
        Dim selectedIndex As Integer = rgUnistall.SelectedIndex
        ' Only the second option enables removal; any other index, including -1 for none, disables
        ' it.
        ceRemoveData.Enabled = (selectedIndex = 1)
    End Sub

End Class
