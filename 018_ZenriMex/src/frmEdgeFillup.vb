Imports DevExpress.XtraEditors

''' <summary>
''' The edge fill-up settings of the image correction window: how much of each edge of a page is
''' filled (in percent of the page's height or width) and with which colour.
''' </summary>
Public Class frmEdgeFillup
    Inherits XtraForm

    Friend WithEvents spnTop As New SpinEdit
    Friend WithEvents spnBottom As New SpinEdit
    Friend WithEvents spnLeft As New SpinEdit
    Friend WithEvents spnRight As New SpinEdit
    Friend WithEvents clrFill As New ColorPickEdit
    Friend WithEvents cmdOk As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New(ByVal sngTop As Single, ByVal sngBottom As Single, ByVal sngLeft As Single, ByVal sngRight As Single, ByVal clr As Color)
        Text = "Edge fill-up"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 200)
        Dim y As Integer = 12
        For Each pair In {Tuple.Create("Top (%):", spnTop, sngTop), Tuple.Create("Bottom (%):", spnBottom, sngBottom),
                          Tuple.Create("Left (%):", spnLeft, sngLeft), Tuple.Create("Right (%):", spnRight, sngRight)}
            Dim lbl As New LabelControl With {.Text = pair.Item1}
            lbl.SetBounds(12, y + 3, 90, 16)
            pair.Item2.SetBounds(110, y, 80, 20)
            pair.Item2.Properties.MinValue = 0
            pair.Item2.Properties.MaxValue = 25
            pair.Item2.Properties.Increment = 0.5D
            pair.Item2.EditValue = CDec(Math.Max(0, Math.Min(25, pair.Item3)))
            Controls.Add(lbl)
            Controls.Add(pair.Item2)
            y += 26
        Next
        Dim lblColor As New LabelControl With {.Text = "Colour:"}
        lblColor.SetBounds(12, y + 3, 90, 16)
        clrFill.SetBounds(110, y, 120, 20)
        clrFill.Color = clr
        cmdOk.Text = "OK"
        cmdOk.DialogResult = DialogResult.OK
        cmdOk.SetBounds(130, 165, 75, 23)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(213, 165, 75, 23)
        Controls.AddRange(New Control() {lblColor, clrFill, cmdOk, cmdCancel})
        AcceptButton = cmdOk
        CancelButton = cmdCancel
    End Sub

    Public ReadOnly Property EdgeTop As Single
        Get
            Return CSng(spnTop.Value)
        End Get
    End Property

    Public ReadOnly Property EdgeBottom As Single
        Get
            Return CSng(spnBottom.Value)
        End Get
    End Property

    Public ReadOnly Property EdgeLeft As Single
        Get
            Return CSng(spnLeft.Value)
        End Get
    End Property

    Public ReadOnly Property EdgeRight As Single
        Get
            Return CSng(spnRight.Value)
        End Get
    End Property

    Public ReadOnly Property EdgeColor As Color
        Get
            Return clrFill.Color
        End Get
    End Property
End Class
