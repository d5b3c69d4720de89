''' <summary>The empty window the scanner's hidden test button opens.</summary>
Public Class XtraForm3
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
