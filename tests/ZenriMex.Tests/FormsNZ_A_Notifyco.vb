Imports System.Windows.Forms
Imports Xunit

' frmNotifyco (the reminder of checked-out documents at exit): "don't remind me" is kept in the
' user's settings with the answer.
Public Class FormsNZ_A_Notifyco
    <Fact>
    Public Sub DontRemindMeIsKeptForTheUser()
        StartClient()
        Dim setting = MelranexBL.MelranexUserSettings.UserSettings.UserProperty.UPNotifyCheckedOut
        Try
            Using frm As New ZenriMex.frmNotifyco
                frm.Show()
                frm.chkNotifyco.Checked = True
                frm.btnYes.PerformClick()
                Assert.Equal(DialogResult.Yes, frm.DialogResult)
            End Using
            Dim saved As New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
            Assert.False(CBool(saved.GetTagCodeValue(setting, Nothing)))
        Finally
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(setting, True)
        End Try
    End Sub
End Class
