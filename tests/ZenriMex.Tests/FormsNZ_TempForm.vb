Imports Xunit

' frmTempForm: the profile control's cancel, save and lookup buttons, clicked before the button that
' puts the profile control on the form, do nothing.
Public Class FormsNZ_TempForm
    <Fact>
    Public Sub ProfileButtonsBeforeTheProfileIsShownDoNothing()
        Start()
        Using frm As New ZenriMex.frmTempForm
            frm.Show()
            frm.SimpleButton13.PerformClick()
            frm.SimpleButton12.PerformClick()
            frm.SimpleButton14.PerformClick()
            Assert.Equal(0, frm.PanelControl6.Controls.Count)
        End Using
    End Sub
End Class
