Imports Xunit

' frmChangeProfileWarningdialog: Proceed does nothing until the acknowledgement is ticked, then
' closes the dialog with OK.
Public Class FormsAMTests_A_ChangeProfileWarningdialog
    <Fact>
    Public Sub ProceedNeedsTheTick()
        Start()
        Dim blnRefused As Boolean
        OnDialog("frmChangeProfileWarningdialog") = Sub(f)
                                                        Dim frm As ZenriMex.frmChangeProfileWarningdialog = CType(f, ZenriMex.frmChangeProfileWarningdialog)
                                                        frm.btnProceed.PerformClick()
                                                        blnRefused = frm.Visible AndAlso Not frm.btnProceed.Enabled
                                                        frm.chkProceed.Checked = True
                                                        frm.btnProceed.PerformClick()
                                                    End Sub
        Using wd As New ZenriMex.frmChangeProfileWarningdialog
            Assert.Equal(DialogResult.OK, wd.ShowDialog())
        End Using
        Assert.True(blnRefused)
    End Sub
End Class
