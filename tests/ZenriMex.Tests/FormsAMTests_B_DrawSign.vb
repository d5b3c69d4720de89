Imports System.Drawing
Imports Xunit

' frmDrawSign: initials and a signature drawn with the mouse in the chosen ink; Save wants both.
Public Class FormsAMTests_B_DrawSign
    ''' <summary>A stroke of the mouse over the pad, from one point to another.</summary>
    Private Shared Sub Stroke(ByVal pad As Control, ByVal p1 As Point, ByVal p2 As Point)
        For Each step1 In {("OnMouseDown", p1), ("OnMouseMove", p2), ("OnMouseUp", p2)}
            GetType(Control).GetMethod(step1.Item1, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(pad, {New MouseEventArgs(MouseButtons.Left, 1, step1.Item2.X, step1.Item2.Y, 0)})
        Next
    End Sub

    <Fact>
    Public Sub BothPadsTakeTheChosenInkAndSaveWantsBoth()
        Start()
        Using frm As New ZenriMex.frmDrawSign
            frm.Show()
            frm.rdgPens.SelectedIndex = 1
            Stroke(frm.picInitials, New Point(5, 10), New Point(40, 10))
            frm.btnSave.PerformClick()
            Assert.Equal({"Please draw a signature."}, Messages.ToArray)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Stroke(frm.picSignature, New Point(5, 10), New Point(60, 10))
            frm.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            For Each c As Color In {CType(frm.picInitials.Image, Bitmap).GetPixel(20, 10), CType(frm.picSignature.Image, Bitmap).GetPixel(30, 10)}
                Assert.True(c.A > 128 AndAlso c.B > 128 AndAlso c.R < 64 AndAlso c.G < 64, c.ToString)
            Next
        End Using
    End Sub
End Class
