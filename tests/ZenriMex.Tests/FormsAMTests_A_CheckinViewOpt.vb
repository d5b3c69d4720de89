Imports Xunit

' frmCheckinViewOpt: each of its three buttons picks its option (Open, Check out, Edit) and closes
' the dialog with OK.
Public Class FormsAMTests_A_CheckinViewOpt
    <Fact>
    Public Sub EachButtonPicksItsOption()
        Start()
        Dim pick = Function(choose As Func(Of ZenriMex.frmCheckinViewOpt, Button)) As Integer
                       Using frm As New ZenriMex.frmCheckinViewOpt("report.docx")
                           OnDialog("frmCheckinViewOpt") = Sub(f) choose(CType(f, ZenriMex.frmCheckinViewOpt)).PerformClick()
                           Assert.Equal(DialogResult.OK, frm.ShowDialog())
                           Return frm.rdoOption.SelectedIndex
                       End Using
                   End Function
        Assert.Equal(0, pick(Function(f) f.btnOpen))
        Assert.Equal(1, pick(Function(f) f.btnCheckOut))
        Assert.Equal(2, pick(Function(f) f.btnEditInMelranex))
    End Sub
End Class
