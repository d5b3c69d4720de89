Imports Xunit

' frmCheckoutAddins as the add-ins' check-out request opens it: OK closes it with the option
' picked (the caller reads rdoOption: 0 the open document, else a new check-out).
Public Class FormsAMTests_A_CheckoutAddins
    <Fact>
    Public Sub OkKeepsThePickedOption()
        Start()
        OnDialog("frmCheckoutAddins") = Sub(f)
                                            Dim frm As ZenriMex.frmCheckoutAddins = CType(f, ZenriMex.frmCheckoutAddins)
                                            frm.rdoOption.SelectedIndex = 1
                                            frm.cmdOk.PerformClick()
                                        End Sub
        Using frm As New ZenriMex.frmCheckoutAddins
            frm.TopMost = True
            Assert.Equal(DialogResult.OK, frm.ShowDialog())
            Assert.Equal(1, frm.rdoOption.SelectedIndex)
        End Using
    End Sub
End Class
