Imports DevExpress.XtraReports.UI

''' <summary>
''' The report a built-in report is printed with: one detail band holding a container for the
''' report's grid (and the charts above it for the count reports).
''' </summary>
Public Class XtraReport_Main
    Inherits XtraReport

    Public WithEvents Detail As DetailBand
    Public WithEvents PrintableComponentContainer1 As XRPrintableComponentContainer

    Public Sub New()
        MyBase.New()
        Detail = New DetailBand With {.Name = "Detail", .HeightF = 1200.0F}
        PrintableComponentContainer1 = New XRPrintableComponentContainer With {.Name = "PrintableComponentContainer1", .LocationF = New System.Drawing.PointF(0, 0), .SizeF = New System.Drawing.SizeF(650.0F, 100.0F)}
        Detail.Controls.Add(PrintableComponentContainer1)
        Bands.Add(Detail)
    End Sub
End Class
