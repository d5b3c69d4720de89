<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class XtraReportRequestLink
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Sub New()
        InitializeComponent()
    End Sub

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraReport designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ReportEditor
    'It can be modified using the XtraReport Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraReportRequestLink))
        Me.Detail1 = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrTableSharedDetails = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCellFilename = New DevExpress.XtraReports.UI.XRTableCell()
        Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule()
        Me.XrTableCellSize = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCellPath = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrCompany = New DevExpress.XtraReports.UI.XRLabel()
        Me.DetailReportRecipients = New DevExpress.XtraReports.UI.DetailReportBand()
        Me.DetailSendTo = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.tcSendName = New DevExpress.XtraReports.UI.XRTableCell()
        Me.tcEmail = New DevExpress.XtraReports.UI.XRTableCell()
        Me.tcCompany = New DevExpress.XtraReports.UI.XRTableCell()
        Me.tcSentDate = New DevExpress.XtraReports.UI.XRTableCell()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.XrLabel19 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel18 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel17 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine1 = New DevExpress.XtraReports.UI.XRLine()
        Me.xrrSendTo = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrPassword = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrIPAddress = New DevExpress.XtraReports.UI.XRLabel()
        Me.tcIPAddress = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.tcDate = New DevExpress.XtraReports.UI.XRTableCell()
        Me.tcFileName = New DevExpress.XtraReports.UI.XRTableCell()
        Me.tcRecipient = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrFileSize = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblCreatedDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrlblSharelink = New DevExpress.XtraReports.UI.XRLabel()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.XrtktDV = New DevExpress.XtraReports.UI.XRRichText()
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblPassword = New DevExpress.XtraReports.UI.XRLabel()
        Me.DetailReportActivityHistry = New DevExpress.XtraReports.UI.DetailReportBand()
        Me.DetailActivityHistory = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrTableActivityHistory = New DevExpress.XtraReports.UI.XRTable()
        Me.GroupHeader1 = New DevExpress.XtraReports.UI.GroupHeaderBand()
        Me.xrDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrSender = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrFullName = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine2 = New DevExpress.XtraReports.UI.XRLine()
        Me.lblDownload = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrDownloads = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrCreatedDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblFIleSize = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrEmail = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabelDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.ReportHeader2 = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.xrSent = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrName = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine3 = New DevExpress.XtraReports.UI.XRLine()
        Me.lblSendTo = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine4 = New DevExpress.XtraReports.UI.XRLine()
        Me.DetailReportSharedDetails = New DevExpress.XtraReports.UI.DetailReportBand()
        Me.ReportHeader1 = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.xrReportDate = New DevExpress.XtraReports.UI.XRLabel()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.xrLocation = New DevExpress.XtraReports.UI.XRLabel()
        Me.txtLocation = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrExtensions = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblExtensions = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrFileCount = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblFileCount = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrPageTitle = New DevExpress.XtraReports.UI.XRLabel()
        Me.pagetitle = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrReqLink = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblCreator = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrCreator = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrExpiry = New DevExpress.XtraReports.UI.XRLabel()
        Me.lblExpiry = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me.XrTableSharedDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrtktDV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTableActivityHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTableSharedDetails})
        resources.ApplyResources(Me.Detail1, "Detail1")
        Me.Detail1.Name = "Detail1"
        '
        'XrTableSharedDetails
        '
        Me.XrTableSharedDetails.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrTableSharedDetails, "XrTableSharedDetails")
        Me.XrTableSharedDetails.Name = "XrTableSharedDetails"
        Me.XrTableSharedDetails.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2})
        Me.XrTableSharedDetails.StylePriority.UseBorders = False
        Me.XrTableSharedDetails.StylePriority.UseTextAlignment = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCellFilename, Me.XrTableCellSize, Me.XrTableCellPath})
        Me.XrTableRow2.Name = "XrTableRow2"
        resources.ApplyResources(Me.XrTableRow2, "XrTableRow2")
        '
        'XrTableCellFilename
        '
        resources.ApplyResources(Me.XrTableCellFilename, "XrTableCellFilename")
        Me.XrTableCellFilename.FormattingRules.Add(Me.FormattingRule1)
        Me.XrTableCellFilename.Name = "XrTableCellFilename"
        Me.XrTableCellFilename.StylePriority.UseFont = False
        Me.XrTableCellFilename.StylePriority.UseTextAlignment = False
        '
        'FormattingRule1
        '
        Me.FormattingRule1.Formatting.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.FormattingRule1.Name = "FormattingRule1"
        '
        'XrTableCellSize
        '
        resources.ApplyResources(Me.XrTableCellSize, "XrTableCellSize")
        Me.XrTableCellSize.Name = "XrTableCellSize"
        Me.XrTableCellSize.StylePriority.UseFont = False
        Me.XrTableCellSize.StylePriority.UseTextAlignment = False
        '
        'XrTableCellPath
        '
        Me.XrTableCellPath.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrTableCellPath.Name = "XrTableCellPath"
        Me.XrTableCellPath.StylePriority.UseBorders = False
        Me.XrTableCellPath.StylePriority.UseTextAlignment = False
        resources.ApplyResources(Me.XrTableCellPath, "XrTableCellPath")
        '
        'xrCompany
        '
        resources.ApplyResources(Me.xrCompany, "xrCompany")
        Me.xrCompany.Name = "xrCompany"
        Me.xrCompany.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrCompany.StylePriority.UseFont = False
        Me.xrCompany.StylePriority.UseTextAlignment = False
        '
        'DetailReportRecipients
        '
        Me.DetailReportRecipients.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.DetailSendTo, Me.ReportHeader})
        Me.DetailReportRecipients.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.DetailReportRecipients.Expanded = False
        Me.DetailReportRecipients.Level = 1
        Me.DetailReportRecipients.Name = "DetailReportRecipients"
        '
        'DetailSendTo
        '
        Me.DetailSendTo.Borders = CType((((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
            Or DevExpress.XtraPrinting.BorderSide.Right) _
            Or DevExpress.XtraPrinting.BorderSide.Bottom), DevExpress.XtraPrinting.BorderSide)
        Me.DetailSendTo.BorderWidth = 2.0!
        Me.DetailSendTo.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTable1})
        resources.ApplyResources(Me.DetailSendTo, "DetailSendTo")
        Me.DetailSendTo.Name = "DetailSendTo"
        Me.DetailSendTo.StylePriority.UseBorders = False
        Me.DetailSendTo.StylePriority.UseBorderWidth = False
        '
        'XrTable1
        '
        Me.XrTable1.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrTable1, "XrTable1")
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.StylePriority.UseBorders = False
        Me.XrTable1.StylePriority.UseTextAlignment = False
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.tcSendName, Me.tcEmail, Me.tcCompany, Me.tcSentDate})
        Me.XrTableRow1.Name = "XrTableRow1"
        resources.ApplyResources(Me.XrTableRow1, "XrTableRow1")
        '
        'tcSendName
        '
        resources.ApplyResources(Me.tcSendName, "tcSendName")
        Me.tcSendName.Name = "tcSendName"
        Me.tcSendName.StylePriority.UseFont = False
        Me.tcSendName.StylePriority.UseTextAlignment = False
        '
        'tcEmail
        '
        resources.ApplyResources(Me.tcEmail, "tcEmail")
        Me.tcEmail.Name = "tcEmail"
        Me.tcEmail.StylePriority.UseFont = False
        Me.tcEmail.StylePriority.UseTextAlignment = False
        '
        'tcCompany
        '
        resources.ApplyResources(Me.tcCompany, "tcCompany")
        Me.tcCompany.Name = "tcCompany"
        Me.tcCompany.StylePriority.UseFont = False
        Me.tcCompany.StylePriority.UseTextAlignment = False
        '
        'tcSentDate
        '
        resources.ApplyResources(Me.tcSentDate, "tcSentDate")
        Me.tcSentDate.Name = "tcSentDate"
        Me.tcSentDate.StylePriority.UseFont = False
        Me.tcSentDate.StylePriority.UseTextAlignment = False
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel19, Me.XrLabel18, Me.XrLabel17, Me.XrLabel16, Me.XrLine1, Me.xrrSendTo})
        resources.ApplyResources(Me.ReportHeader, "ReportHeader")
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrLabel19
        '
        Me.XrLabel19.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLabel19, "XrLabel19")
        Me.XrLabel19.Name = "XrLabel19"
        Me.XrLabel19.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel19.StylePriority.UseBorders = False
        Me.XrLabel19.StylePriority.UseFont = False
        Me.XrLabel19.StylePriority.UseTextAlignment = False
        '
        'XrLabel18
        '
        Me.XrLabel18.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLabel18, "XrLabel18")
        Me.XrLabel18.Name = "XrLabel18"
        Me.XrLabel18.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel18.StylePriority.UseBorders = False
        Me.XrLabel18.StylePriority.UseFont = False
        Me.XrLabel18.StylePriority.UseTextAlignment = False
        '
        'XrLabel17
        '
        Me.XrLabel17.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLabel17, "XrLabel17")
        Me.XrLabel17.Name = "XrLabel17"
        Me.XrLabel17.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel17.StylePriority.UseBorders = False
        Me.XrLabel17.StylePriority.UseFont = False
        Me.XrLabel17.StylePriority.UseTextAlignment = False
        '
        'XrLabel16
        '
        Me.XrLabel16.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLabel16, "XrLabel16")
        Me.XrLabel16.Name = "XrLabel16"
        Me.XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel16.StylePriority.UseBorders = False
        Me.XrLabel16.StylePriority.UseFont = False
        Me.XrLabel16.StylePriority.UseTextAlignment = False
        '
        'XrLine1
        '
        Me.XrLine1.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLine1, "XrLine1")
        Me.XrLine1.Name = "XrLine1"
        Me.XrLine1.StylePriority.UseBorders = False
        '
        'xrrSendTo
        '
        resources.ApplyResources(Me.xrrSendTo, "xrrSendTo")
        Me.xrrSendTo.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrrSendTo.Name = "xrrSendTo"
        Me.xrrSendTo.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrrSendTo.StylePriority.UseBackColor = False
        Me.xrrSendTo.StylePriority.UseBorders = False
        Me.xrrSendTo.StylePriority.UseFont = False
        '
        'xrPassword
        '
        resources.ApplyResources(Me.xrPassword, "xrPassword")
        Me.xrPassword.Name = "xrPassword"
        Me.xrPassword.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrPassword.StylePriority.UseFont = False
        '
        'xrIPAddress
        '
        resources.ApplyResources(Me.xrIPAddress, "xrIPAddress")
        Me.xrIPAddress.Name = "xrIPAddress"
        Me.xrIPAddress.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrIPAddress.StylePriority.UseBackColor = False
        Me.xrIPAddress.StylePriority.UseFont = False
        Me.xrIPAddress.StylePriority.UseTextAlignment = False
        '
        'tcIPAddress
        '
        resources.ApplyResources(Me.tcIPAddress, "tcIPAddress")
        Me.tcIPAddress.Name = "tcIPAddress"
        Me.tcIPAddress.StylePriority.UseFont = False
        Me.tcIPAddress.StylePriority.UseTextAlignment = False
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.tcDate, Me.tcFileName, Me.tcRecipient, Me.tcIPAddress})
        Me.XrTableRow3.Name = "XrTableRow3"
        resources.ApplyResources(Me.XrTableRow3, "XrTableRow3")
        '
        'tcDate
        '
        resources.ApplyResources(Me.tcDate, "tcDate")
        Me.tcDate.Name = "tcDate"
        Me.tcDate.StylePriority.UseFont = False
        Me.tcDate.StylePriority.UseTextAlignment = False
        '
        'tcFileName
        '
        resources.ApplyResources(Me.tcFileName, "tcFileName")
        Me.tcFileName.Name = "tcFileName"
        Me.tcFileName.StylePriority.UseFont = False
        Me.tcFileName.StylePriority.UseTextAlignment = False
        '
        'tcRecipient
        '
        resources.ApplyResources(Me.tcRecipient, "tcRecipient")
        Me.tcRecipient.Name = "tcRecipient"
        Me.tcRecipient.StylePriority.UseFont = False
        Me.tcRecipient.StylePriority.UseTextAlignment = False
        '
        'xrFileSize
        '
        resources.ApplyResources(Me.xrFileSize, "xrFileSize")
        Me.xrFileSize.Name = "xrFileSize"
        Me.xrFileSize.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrFileSize.StylePriority.UseFont = False
        '
        'lblCreatedDate
        '
        resources.ApplyResources(Me.lblCreatedDate, "lblCreatedDate")
        Me.lblCreatedDate.Name = "lblCreatedDate"
        Me.lblCreatedDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblCreatedDate.StylePriority.UseFont = False
        '
        'xrlblSharelink
        '
        resources.ApplyResources(Me.xrlblSharelink, "xrlblSharelink")
        Me.xrlblSharelink.Name = "xrlblSharelink"
        Me.xrlblSharelink.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlblSharelink.StylePriority.UseFont = False
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrtktDV, Me.XrLabel14})
        Me.PageFooter.Expanded = False
        resources.ApplyResources(Me.PageFooter, "PageFooter")
        Me.PageFooter.Name = "PageFooter"
        '
        'XrtktDV
        '
        resources.ApplyResources(Me.XrtktDV, "XrtktDV")
        Me.XrtktDV.Name = "XrtktDV"
        Me.XrtktDV.NavigateUrl = "www.vendor.example"
        Me.XrtktDV.SerializableRtfString = resources.GetString("XrtktDV.SerializableRtfString")
        '
        'XrLabel14
        '
        resources.ApplyResources(Me.XrLabel14, "XrLabel14")
        Me.XrLabel14.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.StylePriority.UseBackColor = False
        Me.XrLabel14.StylePriority.UseBorders = False
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.StylePriority.UseTextAlignment = False
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblPassword.StylePriority.UseFont = False
        '
        'DetailReportActivityHistry
        '
        Me.DetailReportActivityHistry.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.DetailActivityHistory, Me.GroupHeader1})
        Me.DetailReportActivityHistry.Level = 2
        Me.DetailReportActivityHistry.Name = "DetailReportActivityHistry"
        '
        'DetailActivityHistory
        '
        Me.DetailActivityHistory.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrTableActivityHistory})
        resources.ApplyResources(Me.DetailActivityHistory, "DetailActivityHistory")
        Me.DetailActivityHistory.Name = "DetailActivityHistory"
        '
        'XrTableActivityHistory
        '
        Me.XrTableActivityHistory.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrTableActivityHistory, "XrTableActivityHistory")
        Me.XrTableActivityHistory.Name = "XrTableActivityHistory"
        Me.XrTableActivityHistory.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow3})
        Me.XrTableActivityHistory.StylePriority.UseBorders = False
        Me.XrTableActivityHistory.StylePriority.UseTextAlignment = False
        '
        'GroupHeader1
        '
        resources.ApplyResources(Me.GroupHeader1, "GroupHeader1")
        Me.GroupHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrIPAddress, Me.xrDate, Me.xrSender, Me.xrFullName, Me.XrLine2, Me.lblDownload, Me.XrLabel11, Me.xrDownloads})
        Me.GroupHeader1.Name = "GroupHeader1"
        Me.GroupHeader1.StylePriority.UseBackColor = False
        '
        'xrDate
        '
        resources.ApplyResources(Me.xrDate, "xrDate")
        Me.xrDate.Name = "xrDate"
        Me.xrDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrDate.StylePriority.UseBackColor = False
        Me.xrDate.StylePriority.UseFont = False
        Me.xrDate.StylePriority.UseTextAlignment = False
        '
        'xrSender
        '
        resources.ApplyResources(Me.xrSender, "xrSender")
        Me.xrSender.Name = "xrSender"
        Me.xrSender.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrSender.StylePriority.UseBackColor = False
        Me.xrSender.StylePriority.UseFont = False
        Me.xrSender.StylePriority.UseTextAlignment = False
        '
        'xrFullName
        '
        resources.ApplyResources(Me.xrFullName, "xrFullName")
        Me.xrFullName.Name = "xrFullName"
        Me.xrFullName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrFullName.StylePriority.UseBackColor = False
        Me.xrFullName.StylePriority.UseFont = False
        Me.xrFullName.StylePriority.UseTextAlignment = False
        '
        'XrLine2
        '
        resources.ApplyResources(Me.XrLine2, "XrLine2")
        Me.XrLine2.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLine2.Name = "XrLine2"
        Me.XrLine2.StylePriority.UseBackColor = False
        Me.XrLine2.StylePriority.UseBorders = False
        '
        'lblDownload
        '
        resources.ApplyResources(Me.lblDownload, "lblDownload")
        Me.lblDownload.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblDownload.StylePriority.UseBackColor = False
        Me.lblDownload.StylePriority.UseBorders = False
        Me.lblDownload.StylePriority.UseFont = False
        '
        'XrLabel11
        '
        resources.ApplyResources(Me.XrLabel11, "XrLabel11")
        Me.XrLabel11.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel11.StylePriority.UseBackColor = False
        Me.XrLabel11.StylePriority.UseBorders = False
        Me.XrLabel11.StylePriority.UseFont = False
        '
        'xrDownloads
        '
        resources.ApplyResources(Me.xrDownloads, "xrDownloads")
        Me.xrDownloads.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xrDownloads.Name = "xrDownloads"
        Me.xrDownloads.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrDownloads.StylePriority.UseBackColor = False
        Me.xrDownloads.StylePriority.UseBorders = False
        '
        'xrCreatedDate
        '
        resources.ApplyResources(Me.xrCreatedDate, "xrCreatedDate")
        Me.xrCreatedDate.Name = "xrCreatedDate"
        Me.xrCreatedDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrCreatedDate.StylePriority.UseFont = False
        '
        'lblFIleSize
        '
        resources.ApplyResources(Me.lblFIleSize, "lblFIleSize")
        Me.lblFIleSize.Name = "lblFIleSize"
        Me.lblFIleSize.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblFIleSize.StylePriority.UseFont = False
        '
        'xrEmail
        '
        resources.ApplyResources(Me.xrEmail, "xrEmail")
        Me.xrEmail.Name = "xrEmail"
        Me.xrEmail.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrEmail.StylePriority.UseFont = False
        Me.xrEmail.StylePriority.UseTextAlignment = False
        '
        'XrLabelDate
        '
        resources.ApplyResources(Me.XrLabelDate, "XrLabelDate")
        Me.XrLabelDate.Name = "XrLabelDate"
        Me.XrLabelDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabelDate.StylePriority.UseFont = False
        '
        'BottomMargin
        '
        resources.ApplyResources(Me.BottomMargin, "BottomMargin")
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        '
        'ReportHeader2
        '
        Me.ReportHeader2.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrSent, Me.xrCompany, Me.xrEmail, Me.xrName, Me.XrLine3, Me.lblSendTo})
        Me.ReportHeader2.Expanded = False
        resources.ApplyResources(Me.ReportHeader2, "ReportHeader2")
        Me.ReportHeader2.Name = "ReportHeader2"
        '
        'xrSent
        '
        resources.ApplyResources(Me.xrSent, "xrSent")
        Me.xrSent.Name = "xrSent"
        Me.xrSent.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrSent.StylePriority.UseFont = False
        Me.xrSent.StylePriority.UseTextAlignment = False
        '
        'xrName
        '
        resources.ApplyResources(Me.xrName, "xrName")
        Me.xrName.Name = "xrName"
        Me.xrName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrName.StylePriority.UseFont = False
        Me.xrName.StylePriority.UseTextAlignment = False
        '
        'XrLine3
        '
        Me.XrLine3.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLine3, "XrLine3")
        Me.XrLine3.Name = "XrLine3"
        Me.XrLine3.StylePriority.UseBorders = False
        '
        'lblSendTo
        '
        resources.ApplyResources(Me.lblSendTo, "lblSendTo")
        Me.lblSendTo.Name = "lblSendTo"
        Me.lblSendTo.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblSendTo.StylePriority.UseBackColor = False
        Me.lblSendTo.StylePriority.UseFont = False
        '
        'XrLine4
        '
        Me.XrLine4.Borders = DevExpress.XtraPrinting.BorderSide.None
        resources.ApplyResources(Me.XrLine4, "XrLine4")
        Me.XrLine4.Name = "XrLine4"
        Me.XrLine4.StylePriority.UseBorders = False
        '
        'DetailReportSharedDetails
        '
        Me.DetailReportSharedDetails.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail1, Me.ReportHeader2})
        Me.DetailReportSharedDetails.Expanded = False
        Me.DetailReportSharedDetails.Level = 0
        Me.DetailReportSharedDetails.Name = "DetailReportSharedDetails"
        resources.ApplyResources(Me.DetailReportSharedDetails, "DetailReportSharedDetails")
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabelDate, Me.xrReportDate})
        Me.ReportHeader1.Expanded = False
        resources.ApplyResources(Me.ReportHeader1, "ReportHeader1")
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'xrReportDate
        '
        resources.ApplyResources(Me.xrReportDate, "xrReportDate")
        Me.xrReportDate.Name = "xrReportDate"
        Me.xrReportDate.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrReportDate.StylePriority.UseFont = False
        '
        'TopMargin
        '
        resources.ApplyResources(Me.TopMargin, "TopMargin")
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrLocation, Me.txtLocation, Me.xrExtensions, Me.lblExtensions, Me.xrFileCount, Me.lblFileCount, Me.xrPageTitle, Me.pagetitle, Me.XrLine4, Me.XrLabel1, Me.xrReqLink, Me.lblCreator, Me.lblPassword, Me.xrlblSharelink, Me.xrCreator, Me.lblCreatedDate, Me.xrCreatedDate, Me.xrExpiry, Me.lblExpiry, Me.xrPassword, Me.xrFileSize, Me.lblFIleSize})
        Me.Detail.Expanded = False
        resources.ApplyResources(Me.Detail, "Detail")
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        '
        'xrLocation
        '
        resources.ApplyResources(Me.xrLocation, "xrLocation")
        Me.xrLocation.Name = "xrLocation"
        Me.xrLocation.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrLocation.StylePriority.UseFont = False
        '
        'txtLocation
        '
        resources.ApplyResources(Me.txtLocation, "txtLocation")
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.txtLocation.StylePriority.UseFont = False
        '
        'xrExtensions
        '
        resources.ApplyResources(Me.xrExtensions, "xrExtensions")
        Me.xrExtensions.Name = "xrExtensions"
        Me.xrExtensions.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrExtensions.StylePriority.UseFont = False
        '
        'lblExtensions
        '
        resources.ApplyResources(Me.lblExtensions, "lblExtensions")
        Me.lblExtensions.Name = "lblExtensions"
        Me.lblExtensions.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblExtensions.StylePriority.UseFont = False
        '
        'xrFileCount
        '
        resources.ApplyResources(Me.xrFileCount, "xrFileCount")
        Me.xrFileCount.Name = "xrFileCount"
        Me.xrFileCount.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrFileCount.StylePriority.UseFont = False
        '
        'lblFileCount
        '
        resources.ApplyResources(Me.lblFileCount, "lblFileCount")
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblFileCount.StylePriority.UseFont = False
        '
        'xrPageTitle
        '
        resources.ApplyResources(Me.xrPageTitle, "xrPageTitle")
        Me.xrPageTitle.Name = "xrPageTitle"
        Me.xrPageTitle.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrPageTitle.StylePriority.UseFont = False
        '
        'pagetitle
        '
        resources.ApplyResources(Me.pagetitle, "pagetitle")
        Me.pagetitle.Name = "pagetitle"
        Me.pagetitle.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.pagetitle.StylePriority.UseFont = False
        '
        'XrLabel1
        '
        resources.ApplyResources(Me.XrLabel1, "XrLabel1")
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.StylePriority.UseFont = False
        '
        'xrReqLink
        '
        resources.ApplyResources(Me.xrReqLink, "xrReqLink")
        Me.xrReqLink.Name = "xrReqLink"
        Me.xrReqLink.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrReqLink.StylePriority.UseFont = False
        '
        'lblCreator
        '
        resources.ApplyResources(Me.lblCreator, "lblCreator")
        Me.lblCreator.Name = "lblCreator"
        Me.lblCreator.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblCreator.StylePriority.UseFont = False
        '
        'xrCreator
        '
        resources.ApplyResources(Me.xrCreator, "xrCreator")
        Me.xrCreator.Name = "xrCreator"
        Me.xrCreator.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrCreator.StylePriority.UseFont = False
        '
        'xrExpiry
        '
        resources.ApplyResources(Me.xrExpiry, "xrExpiry")
        Me.xrExpiry.Name = "xrExpiry"
        Me.xrExpiry.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrExpiry.StylePriority.UseFont = False
        '
        'lblExpiry
        '
        resources.ApplyResources(Me.lblExpiry, "lblExpiry")
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.lblExpiry.StylePriority.UseFont = False
        '
        'XtraReportRequestLink
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin, Me.DetailReportSharedDetails, Me.DetailReportRecipients, Me.ReportHeader1, Me.DetailReportActivityHistry, Me.PageFooter})
        Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
        resources.ApplyResources(Me, "$this")
        Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
        Me.Version = "15.2"
        CType(Me.XrTableSharedDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrtktDV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTableActivityHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Detail1 As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrTableSharedDetails As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCellFilename As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
    Friend WithEvents XrTableCellSize As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCellPath As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrCompany As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents DetailReportRecipients As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents DetailSendTo As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents tcSendName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tcEmail As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tcCompany As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tcSentDate As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents XrLabel19 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel18 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel17 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel16 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine1 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents xrrSendTo As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrPassword As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrIPAddress As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents tcIPAddress As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents tcDate As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tcFileName As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents tcRecipient As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrFileSize As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblCreatedDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlblSharelink As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents XrtktDV As DevExpress.XtraReports.UI.XRRichText
    Friend WithEvents XrLabel14 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblPassword As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents DetailReportActivityHistry As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents DetailActivityHistory As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrTableActivityHistory As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents GroupHeader1 As DevExpress.XtraReports.UI.GroupHeaderBand
    Friend WithEvents xrDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrSender As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrFullName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine2 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents lblDownload As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrDownloads As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrCreatedDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblFIleSize As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrEmail As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabelDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents ReportHeader2 As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents xrName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine3 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents lblSendTo As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine4 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents DetailReportSharedDetails As DevExpress.XtraReports.UI.DetailReportBand
    Friend WithEvents ReportHeader1 As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents xrReportDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrReqLink As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblCreator As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrCreator As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrExpiry As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblExpiry As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrExtensions As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblExtensions As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrFileCount As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents lblFileCount As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrPageTitle As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents pagetitle As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrSent As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrLocation As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents txtLocation As DevExpress.XtraReports.UI.XRLabel
End Class
