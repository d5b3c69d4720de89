Imports DevExpress.XtraEditors

''' <summary>
''' Asked when the scanner has no more pages: scan more pages, scan the other side of the pages just
''' scanned (not right after a back side, ireverse 1), or finish. The answer is in blnscanmore,
''' blnreverseside or blndonescanning.
''' </summary>
Public Class frmdialogscan
    Inherits XtraForm

    Public blnscanmore As Boolean
    Public blnreverseside As Boolean
    Public blndonescanning As Boolean
    Friend WithEvents btnScanMore As New SimpleButton
    Friend WithEvents btnReverse As New SimpleButton
    Friend WithEvents btnDone As New SimpleButton

    Public Sub New(ByVal ireverse As Integer, ByVal blndonescanning As Boolean)
        Me.blndonescanning = blndonescanning
        Text = strDVTitleClient
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 110)
        Dim lbl As New LabelControl With {.Text = "The scanner has no more pages. What next?"}
        lbl.SetBounds(12, 14, 330, 16)
        btnScanMore.Text = "Scan &more pages"
        btnScanMore.SetBounds(12, 60, 105, 26)
        btnReverse.Text = "Scan the &back side"
        btnReverse.SetBounds(124, 60, 115, 26)
        btnReverse.Enabled = ireverse <> 1
        btnDone.Text = "&Done"
        btnDone.SetBounds(246, 60, 100, 26)
        Controls.AddRange(New Control() {lbl, btnScanMore, btnReverse, btnDone})
        AcceptButton = btnDone
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles btnScanMore.Click, btnReverse.Click, btnDone.Click
        blnscanmore = sender Is btnScanMore
        blnreverseside = sender Is btnReverse
        blndonescanning = sender Is btnDone
        DialogResult = DialogResult.OK
    End Sub
End Class
