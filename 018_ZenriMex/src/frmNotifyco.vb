' Shows a yes/no prompt whose pressed button becomes the dialog's result; either button also saves
' this notification's user setting from the checkbox, and any error while saving is logged, not
' raised.
Imports DVCommon

Public Class frmNotifyco
    Private Sub frmNotifyco_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MainModule.LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient
    End Sub

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        Try
            ' Set before the setting is saved, so the chosen answer still stands if saving throws.
            Me.DialogResult = Windows.Forms.DialogResult.No
            ' The checkbox is saved inverted: ticking it stores False, which turns this
            ' notification setting off.
            objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.UPNotifyCheckedOut, Not (chkNotifyco.Checked))

        Catch ex As Exception
            WriteLogError(LogLocation.frmLogError, ex)
        End Try
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.UPNotifyCheckedOut, Not (chkNotifyco.Checked))

        Catch ex As Exception
            WriteLogError(LogLocation.frmLogError, ex)
        End Try
    End Sub


End Class
