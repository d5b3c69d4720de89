Imports DevExpress.XtraReports.UI

''' <summary>
''' The report of a public share link (the share-link view's Report command): the link, who made
''' it and when, its expiry, password and download settings and whether recipients identify
''' themselves; then the shared documents (name, size, path), the recipients (name, e-mail,
''' company, when sent) and the activity on the link (document, recipient, when, what, from
''' where). The caller fills the values and binds the three lists.
''' </summary>
Public Class XtraReportShareLink
    Inherits XtraReport

    Friend xrlblSharelink, xrlblCreator, xrlblCreateddt, xrlblExpiry, xrlblpswd, xrlbldisabledownload, XrLabel26, XrLabelDate As XRLabel
    Friend XrtktDV As XRRichText
    Friend DetailReportSharedDetails, DetailReportRecipients, DetailReportActivityHistry As DetailReportBand
    Friend XrTableCellFilename, XrTableCellSize, XrTableCellPath As XRTableCell
    Friend XrTableCellName, XrTableCellEmail, XrTableCellCompany, XrTableCellSent As XRTableCell
    Friend XrTableCellflname, XrTableCellrcpt, XrTableCelldate, XrTableType, XrTableCellIP As XRTableCell

    Public Sub New()
        Dim detail As New DetailBand With {.HeightF = 170}
        Dim reportHeader As New ReportHeaderBand With {.HeightF = 40}
        XrLabelDate = Label(reportHeader, "", 480, 10, 170)
        Label(reportHeader, "Share Link Report", 0, 10, 300).Font = New DevExpress.Drawing.DXFont("Tahoma", 14, DevExpress.Drawing.DXFontStyle.Bold)

        Dim y As Single = 0
        For Each pair As Object() In New Object()() {New Object() {"Share link", "xrlblSharelink"}, New Object() {"Created by", "xrlblCreator"}, New Object() {"Created on", "xrlblCreateddt"},
                                                    New Object() {"Expires", "xrlblExpiry"}, New Object() {"Password", "xrlblpswd"}, New Object() {"Download disabled", "xrlbldisabledownload"},
                                                    New Object() {"Recipients identify themselves", "XrLabel26"}}
            Label(detail, CStr(pair(0)), 0, y, 200)
            Dim lbl As XRLabel = Label(detail, "", 210, y, 440)
            Select Case CStr(pair(1))
                Case "xrlblSharelink" : xrlblSharelink = lbl
                Case "xrlblCreator" : xrlblCreator = lbl
                Case "xrlblCreateddt" : xrlblCreateddt = lbl
                Case "xrlblExpiry" : xrlblExpiry = lbl
                Case "xrlblpswd" : xrlblpswd = lbl
                Case "xrlbldisabledownload" : xrlbldisabledownload = lbl
                Case Else : XrLabel26 = lbl
            End Select
            y += 22
        Next

        Dim cells() As XRTableCell = Nothing
        DetailReportSharedDetails = ListBand("Shared documents", New String() {"Name", "Size", "Path"}, New Single() {220, 80, 350}, cells)
        XrTableCellFilename = cells(0) : XrTableCellSize = cells(1) : XrTableCellPath = cells(2)
        DetailReportRecipients = ListBand("Recipients", New String() {"Name", "E-mail", "Company", "Sent"}, New Single() {160, 200, 150, 140}, cells)
        XrTableCellName = cells(0) : XrTableCellEmail = cells(1) : XrTableCellCompany = cells(2) : XrTableCellSent = cells(3)
        DetailReportActivityHistry = ListBand("Activity", New String() {"Document", "Recipient", "Date", "Action", "IP address"}, New Single() {170, 160, 120, 90, 110}, cells)
        XrTableCellflname = cells(0) : XrTableCellrcpt = cells(1) : XrTableCelldate = cells(2) : XrTableType = cells(3) : XrTableCellIP = cells(4)
        DetailReportSharedDetails.Level = 0
        DetailReportRecipients.Level = 1
        DetailReportActivityHistry.Level = 2

        Dim footer As New PageFooterBand With {.HeightF = 24}
        XrtktDV = New XRRichText With {.LocationFloat = New DevExpress.Utils.PointFloat(0, 4), .SizeF = New SizeF(200, 18)}
        footer.Controls.Add(XrtktDV)
        Dim pageInfo As New XRPageInfo With {.LocationFloat = New DevExpress.Utils.PointFloat(550, 4), .SizeF = New SizeF(100, 18)}
        footer.Controls.Add(pageInfo)

        Bands.AddRange(New Band() {reportHeader, detail, DetailReportSharedDetails, DetailReportRecipients, DetailReportActivityHistry, footer, New TopMarginBand With {.HeightF = 40}, New BottomMarginBand With {.HeightF = 40}})
    End Sub

    Private Shared Function Label(ByVal band As Band, ByVal strText As String, ByVal x As Single, ByVal y As Single, ByVal w As Single) As XRLabel
        Dim lbl As New XRLabel With {.Text = strText, .LocationFloat = New DevExpress.Utils.PointFloat(x, y), .SizeF = New SizeF(w, 20)}
        band.Controls.Add(lbl)
        Return lbl
    End Function

    ''' <summary>A list of the report: a header with the title and the column captions, and a detail row of cells.</summary>
    Private Shared Function ListBand(ByVal strTitle As String, ByVal captions() As String, ByVal widths() As Single, ByRef cells() As XRTableCell) As DetailReportBand
        Dim band As New DetailReportBand
        Dim header As New ReportHeaderBand With {.HeightF = 46}
        Label(header, strTitle, 0, 2, 650).Font = New DevExpress.Drawing.DXFont("Tahoma", 10, DevExpress.Drawing.DXFontStyle.Bold)
        Dim x As Single = 0
        For i As Integer = 0 To captions.Length - 1
            Label(header, captions(i), x, 24, widths(i)).Font = New DevExpress.Drawing.DXFont("Tahoma", 8, DevExpress.Drawing.DXFontStyle.Bold)
            x += widths(i)
        Next
        Dim detail As New DetailBand With {.HeightF = 22}
        Dim table As New XRTable With {.LocationFloat = New DevExpress.Utils.PointFloat(0, 0), .SizeF = New SizeF(x, 20)}
        Dim row As New XRTableRow
        cells = New XRTableCell(captions.Length - 1) {}
        For i As Integer = 0 To captions.Length - 1
            cells(i) = New XRTableCell With {.WidthF = widths(i)}
            row.Cells.Add(cells(i))
        Next
        table.Rows.Add(row)
        detail.Controls.Add(table)
        band.Bands.AddRange(New Band() {header, detail})
        Return band
    End Function
End Class
