Imports Xunit

' frmTempForm: the profile control's cancel, save and lookup buttons, clicked before the button that
' puts the profile control on the form, do nothing; a cleared search runs none, and an interval that
' is not a number is shown as an error and starts no timer.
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

    <Fact>
    Public Sub ClearedSearchAndAnIntervalThatIsNotANumberAreNoCrash()
        Start()
        Using frm As New ZenriMex.frmTempForm
            frm.Show()
            frm.LkpSearch.EditValue = "ab"
            frm.LkpSearch.EditValue = Nothing
            frm.TextBox1.Text = "soon"
            frm.SimpleButton2.PerformClick()
            Assert.False(frm.Timer1.Enabled)
        End Using
        Assert.Single(Messages)
    End Sub
End Class
