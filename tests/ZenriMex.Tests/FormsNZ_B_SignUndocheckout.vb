Imports Xunit

' frmSign_Undocheckout: asked for a forced check-in it says so and confirms with OK; Cancel declines.
Public Class FormsNZ_B_SignUndocheckout
    <Fact>
    Public Sub ForcedCheckInIsConfirmedOrDeclined()
        Start()
        Using frm As New ZenriMex.frmSign_Undocheckout("CHECKIN")
            frm.Show()
            Assert.True(frm.lblCheckin.Visible)
            Assert.False(frm.lblUndoCheckout.Visible)
            Assert.Equal("Force Checkin", frm.cmdundochk.Text)
            frm.cmdundochk.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.OK, frm.DialogResult)
        End Using
        Using frm As New ZenriMex.frmSign_Undocheckout("UNDOCHECKOUT")
            frm.Show()
            Assert.True(frm.lblUndoCheckout.Visible)
            frm.cmdCancel.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.Cancel, frm.DialogResult)
        End Using
    End Sub
End Class
