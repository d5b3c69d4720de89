<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptCOISearch
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Report Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Report Designer
    'It can be modified using the Report Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rptCOISearch))
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim ShapeRectangle1 As DevExpress.XtraPrinting.Shape.ShapeRectangle = New DevExpress.XtraPrinting.Shape.ShapeRectangle()
        Dim XrWatermark1 As DevExpress.XtraReports.UI.XRWatermark = New DevExpress.XtraReports.UI.XRWatermark()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrLine2 = New DevExpress.XtraReports.UI.XRLine()
        Me.xrModified = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrVer = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrOptField2 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrPath = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrDesc = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrOptField1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrDocument = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine1 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPictureBox1 = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrSearchfor = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrFirmName = New DevExpress.XtraReports.UI.XRLabel()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.xrLogo = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.xrGroupIndexName = New DevExpress.XtraReports.UI.XRLabel()
        Me.xtSearchCriteria = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow2 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell7 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell9 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableCell8 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.XrTableRow3 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.xrMatch = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrWordOrder = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrSearchfields = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrSearchCriteriaLabel = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel21 = New DevExpress.XtraReports.UI.XRLabel()
        Me.xrGenerated = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrPageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo()
        Me.XrLine3 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrTable1 = New DevExpress.XtraReports.UI.XRTable()
        Me.XrTableRow1 = New DevExpress.XtraReports.UI.XRTableRow()
        Me.XrTableCell1 = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrVercap = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrModifyCap = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrOptField1Caption = New DevExpress.XtraReports.UI.XRTableCell()
        Me.xrOptField2Caption = New DevExpress.XtraReports.UI.XRTableCell()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.xrRunBy = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.GroupHeader1 = New DevExpress.XtraReports.UI.GroupHeaderBand()
        Me.xrGroupName = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrShape1 = New DevExpress.XtraReports.UI.XRShape()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.XrControlStyle1 = New DevExpress.XtraReports.UI.XRControlStyle()
        Me.XrControlStyle2 = New DevExpress.XtraReports.UI.XRControlStyle()
        CType(Me.xtSearchCriteria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TopMargin
        '
        Me.TopMargin.Dpi = 1.0!
        Me.TopMargin.HeightF = 0.1145833!
        Me.TopMargin.Name = "TopMargin"
        '
        'BottomMargin
        '
        Me.BottomMargin.Dpi = 1.0!
        Me.BottomMargin.HeightF = 0.08500036!
        Me.BottomMargin.Name = "BottomMargin"
        '
        'Detail
        '
        Me.Detail.BorderColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Detail.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLine2, Me.xrModified, Me.xrVer, Me.xrOptField2, Me.xrPath, Me.xrDesc, Me.xrOptField1, Me.xrDocument})
        Me.Detail.Dpi = 1.0!
        Me.Detail.HeightF = 0.6633333!
        Me.Detail.Name = "Detail"
        Me.Detail.StylePriority.UseBorderColor = False
        Me.Detail.StylePriority.UseBorders = False
        '
        'XrLine2
        '
        Me.XrLine2.BorderColor = System.Drawing.Color.LightGray
        Me.XrLine2.Dpi = 1.0!
        Me.XrLine2.ForeColor = System.Drawing.Color.LightGray
        Me.XrLine2.LocationFloat = New DevExpress.Utils.PointFloat(0.1770833!, 0.6112499!)
        Me.XrLine2.Name = "XrLine2"
        Me.XrLine2.SizeF = New System.Drawing.SizeF(8.229169!, 0.05208337!)
        Me.XrLine2.StylePriority.UseBorderColor = False
        Me.XrLine2.StylePriority.UseForeColor = False
        '
        'xrModified
        '
        Me.xrModified.Dpi = 1.0!
        Me.xrModified.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrModified.LocationFloat = New DevExpress.Utils.PointFloat(4.377084!, 0.0!)
        Me.xrModified.Multiline = True
        Me.xrModified.Name = "xrModified"
        Me.xrModified.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrModified.SizeF = New System.Drawing.SizeF(0.8229179!, 0.2162499!)
        Me.xrModified.StylePriority.UseFont = False
        Me.xrModified.StylePriority.UseTextAlignment = False
        Me.xrModified.Text = "modified"
        Me.xrModified.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'xrVer
        '
        Me.xrVer.Dpi = 1.0!
        Me.xrVer.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrVer.LocationFloat = New DevExpress.Utils.PointFloat(3.939583!, 1.490116E-08!)
        Me.xrVer.Multiline = True
        Me.xrVer.Name = "xrVer"
        Me.xrVer.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrVer.SizeF = New System.Drawing.SizeF(0.437501!, 0.2162499!)
        Me.xrVer.StylePriority.UseFont = False
        Me.xrVer.StylePriority.UseTextAlignment = False
        Me.xrVer.Text = "ver"
        Me.xrVer.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'xrOptField2
        '
        Me.xrOptField2.Dpi = 1.0!
        Me.xrOptField2.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrOptField2.LocationFloat = New DevExpress.Utils.PointFloat(6.937502!, 0.0!)
        Me.xrOptField2.Multiline = True
        Me.xrOptField2.Name = "xrOptField2"
        Me.xrOptField2.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrOptField2.SizeF = New System.Drawing.SizeF(1.447916!, 0.2162499!)
        Me.xrOptField2.StylePriority.UseFont = False
        Me.xrOptField2.StylePriority.UseTextAlignment = False
        Me.xrOptField2.Text = "OptField2"
        Me.xrOptField2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'xrPath
        '
        Me.xrPath.Dpi = 1.0!
        Me.xrPath.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.xrPath.LocationFloat = New DevExpress.Utils.PointFloat(0.25!, 0.4375003!)
        Me.xrPath.Multiline = True
        Me.xrPath.Name = "xrPath"
        Me.xrPath.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrPath.ProcessNullValues = DevExpress.XtraReports.UI.ValueSuppressType.SuppressAndShrink
        Me.xrPath.SizeF = New System.Drawing.SizeF(3.689582!, 0.1466667!)
        Me.xrPath.StylePriority.UseFont = False
        Me.xrPath.StylePriority.UseForeColor = False
        Me.xrPath.Text = "Path"
        '
        'xrDesc
        '
        Me.xrDesc.Dpi = 1.0!
        Me.xrDesc.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrDesc.LocationFloat = New DevExpress.Utils.PointFloat(0.2520828!, 0.2162498!)
        Me.xrDesc.Multiline = True
        Me.xrDesc.Name = "xrDesc"
        Me.xrDesc.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrDesc.ProcessNullValues = DevExpress.XtraReports.UI.ValueSuppressType.SuppressAndShrink
        Me.xrDesc.SizeF = New System.Drawing.SizeF(3.6875!, 0.2212503!)
        Me.xrDesc.StylePriority.UseFont = False
        Me.xrDesc.StylePriority.UseTextAlignment = False
        Me.xrDesc.Text = "desc"
        Me.xrDesc.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'xrOptField1
        '
        Me.xrOptField1.Dpi = 1.0!
        Me.xrOptField1.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.xrOptField1.LocationFloat = New DevExpress.Utils.PointFloat(5.200002!, 0.0!)
        Me.xrOptField1.Multiline = True
        Me.xrOptField1.Name = "xrOptField1"
        Me.xrOptField1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrOptField1.SizeF = New System.Drawing.SizeF(1.7375!, 0.2162499!)
        Me.xrOptField1.StylePriority.UseFont = False
        Me.xrOptField1.StylePriority.UseTextAlignment = False
        Me.xrOptField1.Text = "OptField1"
        Me.xrOptField1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'xrDocument
        '
        Me.xrDocument.Dpi = 1.0!
        Me.xrDocument.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrDocument.LocationFloat = New DevExpress.Utils.PointFloat(0.2520828!, 0.0!)
        Me.xrDocument.Multiline = True
        Me.xrDocument.Name = "xrDocument"
        Me.xrDocument.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrDocument.SizeF = New System.Drawing.SizeF(3.6875!, 0.2162498!)
        Me.xrDocument.StylePriority.UseFont = False
        Me.xrDocument.StylePriority.UseTextAlignment = False
        Me.xrDocument.Text = "document"
        Me.xrDocument.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLine1
        '
        Me.XrLine1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.XrLine1.BorderWidth = 10.0!
        Me.XrLine1.Dpi = 1.0!
        Me.XrLine1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.XrLine1.LineWidth = 2.0!
        Me.XrLine1.LocationFloat = New DevExpress.Utils.PointFloat(0.156249!, 0.6916667!)
        Me.XrLine1.Name = "XrLine1"
        Me.XrLine1.SizeF = New System.Drawing.SizeF(8.229169!, 0.12!)
        Me.XrLine1.StylePriority.UseBorderColor = False
        Me.XrLine1.StylePriority.UseBorderWidth = False
        Me.XrLine1.StylePriority.UseForeColor = False
        '
        'XrLabel12
        '
        Me.XrLabel12.Dpi = 1.0!
        Me.XrLabel12.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!)
        Me.XrLabel12.ForeColor = System.Drawing.Color.Silver
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(0.1770833!, 0.8400002!)
        Me.XrLabel12.Multiline = True
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(0.7499999!, 0.1987494!)
        Me.XrLabel12.StylePriority.UseFont = False
        Me.XrLabel12.StylePriority.UseForeColor = False
        Me.XrLabel12.Text = "Search for"
        '
        'XrPictureBox1
        '
        Me.XrPictureBox1.Dpi = 1.0!
        Me.XrPictureBox1.ImageAlignment = DevExpress.XtraPrinting.ImageAlignment.MiddleCenter
        Me.XrPictureBox1.ImageSource = New DevExpress.XtraPrinting.Drawing.ImageSource("svg", resources.GetString("XrPictureBox1.ImageSource"))
        Me.XrPictureBox1.LocationFloat = New DevExpress.Utils.PointFloat(3.008232!, 0.05625002!)
        Me.XrPictureBox1.Name = "XrPictureBox1"
        Me.XrPictureBox1.SizeF = New System.Drawing.SizeF(0.3!, 0.3!)
        Me.XrPictureBox1.Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage
        '
        'XrLabel11
        '
        Me.XrLabel11.Dpi = 1.0!
        Me.XrLabel11.Font = New DevExpress.Drawing.DXFont("Segoe UI", 24.0!, DevExpress.Drawing.DXFontStyle.Regular, DevExpress.Drawing.DXGraphicsUnit.Pixel)
        Me.XrLabel11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(3.308232!, 0.01458327!)
        Me.XrLabel11.Multiline = True
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(1.956624!, 0.3!)
        Me.XrLabel11.StylePriority.UseFont = False
        Me.XrLabel11.StylePriority.UseForeColor = False
        Me.XrLabel11.StylePriority.UseTextAlignment = False
        Me.XrLabel11.Text = "Conflict Check"
        Me.XrLabel11.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'xrSearchfor
        '
        Me.xrSearchfor.Dpi = 1.0!
        Me.xrSearchfor.Font = New DevExpress.Drawing.DXFont("Segoe UI", 18.0!, DevExpress.Drawing.DXFontStyle.Bold, DevExpress.Drawing.DXGraphicsUnit.Pixel)
        Me.xrSearchfor.LocationFloat = New DevExpress.Utils.PointFloat(0.1770833!, 1.038749!)
        Me.xrSearchfor.Multiline = True
        Me.xrSearchfor.Name = "xrSearchfor"
        Me.xrSearchfor.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrSearchfor.SizeF = New System.Drawing.SizeF(4.96875!, 0.2716669!)
        Me.xrSearchfor.StylePriority.UseFont = False
        Me.xrSearchfor.Text = "search for"
        '
        'xrFirmName
        '
        Me.xrFirmName.Dpi = 1.0!
        Me.xrFirmName.Font = New DevExpress.Drawing.DXFont("Segoe UI", 18.0!, DevExpress.Drawing.DXFontStyle.Regular, DevExpress.Drawing.DXGraphicsUnit.Pixel)
        Me.xrFirmName.ForeColor = System.Drawing.Color.Silver
        Me.xrFirmName.LocationFloat = New DevExpress.Utils.PointFloat(1.752083!, 0.35625!)
        Me.xrFirmName.Multiline = True
        Me.xrFirmName.Name = "xrFirmName"
        Me.xrFirmName.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrFirmName.SizeF = New System.Drawing.SizeF(4.967041!, 0.2916667!)
        Me.xrFirmName.StylePriority.UseFont = False
        Me.xrFirmName.StylePriority.UseForeColor = False
        Me.xrFirmName.StylePriority.UseTextAlignment = False
        Me.xrFirmName.Text = "FirmName"
        Me.xrFirmName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrLogo, Me.xrGroupIndexName, Me.xtSearchCriteria, Me.xrSearchCriteriaLabel, Me.XrLabel21, Me.xrGenerated, Me.XrPageInfo1, Me.XrLine3, Me.XrLine1, Me.XrLabel12, Me.XrPictureBox1, Me.xrSearchfor, Me.xrFirmName, Me.XrLabel11, Me.XrTable1})
        Me.PageHeader.Dpi = 1.0!
        Me.PageHeader.HeightF = 2.879167!
        Me.PageHeader.Name = "PageHeader"
        '
        'xrLogo
        '
        Me.xrLogo.Dpi = 1.0!
        Me.xrLogo.ImageAlignment = DevExpress.XtraPrinting.ImageAlignment.MiddleCenter
        Me.xrLogo.ImageSource = New DevExpress.XtraPrinting.Drawing.ImageSource("svg", resources.GetString("xrLogo.ImageSource"))
        Me.xrLogo.LocationFloat = New DevExpress.Utils.PointFloat(0.2520832!, 0.01458327!)
        Me.xrLogo.Name = "xrLogo"
        Me.xrLogo.SizeF = New System.Drawing.SizeF(1.5!, 0.6354167!)
        '
        'xrGroupIndexName
        '
        Me.xrGroupIndexName.Dpi = 1.0!
        Me.xrGroupIndexName.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!)
        Me.xrGroupIndexName.ForeColor = System.Drawing.Color.Silver
        Me.xrGroupIndexName.LocationFloat = New DevExpress.Utils.PointFloat(7.4375!, 0.8399999!)
        Me.xrGroupIndexName.Multiline = True
        Me.xrGroupIndexName.Name = "xrGroupIndexName"
        Me.xrGroupIndexName.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrGroupIndexName.SizeF = New System.Drawing.SizeF(0.7499999!, 0.1987494!)
        Me.xrGroupIndexName.StylePriority.UseFont = False
        Me.xrGroupIndexName.StylePriority.UseForeColor = False
        Me.xrGroupIndexName.Text = "groupindexname"
        Me.xrGroupIndexName.Visible = False
        '
        'xtSearchCriteria
        '
        Me.xtSearchCriteria.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.xtSearchCriteria.Dpi = 1.0!
        Me.xtSearchCriteria.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.75!)
        Me.xtSearchCriteria.LocationFloat = New DevExpress.Utils.PointFloat(0.15625!, 1.696667!)
        Me.xtSearchCriteria.Name = "xtSearchCriteria"
        Me.xtSearchCriteria.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xtSearchCriteria.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow2, Me.XrTableRow3})
        Me.xtSearchCriteria.SizeF = New System.Drawing.SizeF(8.22!, 0.515!)
        Me.xtSearchCriteria.StylePriority.UseBackColor = False
        Me.xtSearchCriteria.StylePriority.UseFont = False
        '
        'XrTableRow2
        '
        Me.XrTableRow2.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell7, Me.XrTableCell9, Me.XrTableCell8})
        Me.XrTableRow2.Dpi = 1.0!
        Me.XrTableRow2.Font = New DevExpress.Drawing.DXFont("Arial", 8.0!)
        Me.XrTableRow2.ForeColor = System.Drawing.Color.Gray
        Me.XrTableRow2.Name = "XrTableRow2"
        Me.XrTableRow2.StylePriority.UseFont = False
        Me.XrTableRow2.StylePriority.UseForeColor = False
        Me.XrTableRow2.Weight = 0.6400000238418593R
        '
        'XrTableCell7
        '
        Me.XrTableCell7.Dpi = 1.0!
        Me.XrTableCell7.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.XrTableCell7.Multiline = True
        Me.XrTableCell7.Name = "XrTableCell7"
        Me.XrTableCell7.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.1!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrTableCell7.StylePriority.UseFont = False
        Me.XrTableCell7.StylePriority.UsePadding = False
        Me.XrTableCell7.StylePriority.UseTextAlignment = False
        Me.XrTableCell7.Text = "Match"
        Me.XrTableCell7.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft
        Me.XrTableCell7.Weight = 0.7100803111208196R
        '
        'XrTableCell9
        '
        Me.XrTableCell9.Dpi = 1.0!
        Me.XrTableCell9.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.XrTableCell9.Multiline = True
        Me.XrTableCell9.Name = "XrTableCell9"
        Me.XrTableCell9.StylePriority.UseFont = False
        Me.XrTableCell9.StylePriority.UseTextAlignment = False
        Me.XrTableCell9.Text = "Word Order"
        Me.XrTableCell9.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft
        Me.XrTableCell9.Weight = 0.7790754323756997R
        '
        'XrTableCell8
        '
        Me.XrTableCell8.Dpi = 1.0!
        Me.XrTableCell8.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.XrTableCell8.Multiline = True
        Me.XrTableCell8.Name = "XrTableCell8"
        Me.XrTableCell8.StylePriority.UseFont = False
        Me.XrTableCell8.StylePriority.UseTextAlignment = False
        Me.XrTableCell8.Text = "Fields"
        Me.XrTableCell8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomLeft
        Me.XrTableCell8.Weight = 2.394388732814968R
        '
        'XrTableRow3
        '
        Me.XrTableRow3.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.xrMatch, Me.xrWordOrder, Me.xrSearchfields})
        Me.XrTableRow3.Dpi = 1.0!
        Me.XrTableRow3.Font = New DevExpress.Drawing.DXFont("Arial", 9.75!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrTableRow3.Name = "XrTableRow3"
        Me.XrTableRow3.StylePriority.UseFont = False
        Me.XrTableRow3.Weight = 0.7766666875282936R
        '
        'xrMatch
        '
        Me.xrMatch.Dpi = 1.0!
        Me.xrMatch.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrMatch.Multiline = True
        Me.xrMatch.Name = "xrMatch"
        Me.xrMatch.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.1!, 0.02083333!, 0.03!, 0.0!, 1.0!)
        Me.xrMatch.StylePriority.UseFont = False
        Me.xrMatch.StylePriority.UsePadding = False
        Me.xrMatch.Text = "Any"
        Me.xrMatch.Weight = 0.7100803049760562R
        '
        'xrWordOrder
        '
        Me.xrWordOrder.Dpi = 1.0!
        Me.xrWordOrder.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrWordOrder.Multiline = True
        Me.xrWordOrder.Name = "xrWordOrder"
        Me.xrWordOrder.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.03!, 0.0!, 1.0!)
        Me.xrWordOrder.StylePriority.UseFont = False
        Me.xrWordOrder.StylePriority.UsePadding = False
        Me.xrWordOrder.Text = "Near, Within 5"
        Me.xrWordOrder.Weight = 0.7790760056785322R
        '
        'xrSearchfields
        '
        Me.xrSearchfields.Dpi = 1.0!
        Me.xrSearchfields.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrSearchfields.Multiline = True
        Me.xrSearchfields.Name = "xrSearchfields"
        Me.xrSearchfields.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.03!, 0.0!, 1.0!)
        Me.xrSearchfields.StylePriority.UseFont = False
        Me.xrSearchfields.StylePriority.UsePadding = False
        Me.xrSearchfields.Weight = 2.394388165656899R
        '
        'xrSearchCriteriaLabel
        '
        Me.xrSearchCriteriaLabel.Dpi = 1.0!
        Me.xrSearchCriteriaLabel.Font = New DevExpress.Drawing.DXFont("Segoe UI", 10.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrSearchCriteriaLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.xrSearchCriteriaLabel.LocationFloat = New DevExpress.Utils.PointFloat(0.15625!, 1.466667!)
        Me.xrSearchCriteriaLabel.Multiline = True
        Me.xrSearchCriteriaLabel.Name = "xrSearchCriteriaLabel"
        Me.xrSearchCriteriaLabel.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrSearchCriteriaLabel.ProcessDuplicatesMode = DevExpress.XtraReports.UI.ProcessDuplicatesMode.Suppress
        Me.xrSearchCriteriaLabel.SizeF = New System.Drawing.SizeF(1.416667!, 0.23!)
        Me.xrSearchCriteriaLabel.StylePriority.UseFont = False
        Me.xrSearchCriteriaLabel.StylePriority.UseForeColor = False
        Me.xrSearchCriteriaLabel.Text = "Search Criteria"
        '
        'XrLabel21
        '
        Me.XrLabel21.Dpi = 1.0!
        Me.XrLabel21.Font = New DevExpress.Drawing.DXFont("Segoe UI", 10.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrLabel21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.XrLabel21.LocationFloat = New DevExpress.Utils.PointFloat(0.15625!, 2.315834!)
        Me.XrLabel21.Multiline = True
        Me.XrLabel21.Name = "XrLabel21"
        Me.XrLabel21.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrLabel21.SizeF = New System.Drawing.SizeF(1.416667!, 0.23!)
        Me.XrLabel21.StylePriority.UseFont = False
        Me.XrLabel21.StylePriority.UseForeColor = False
        Me.XrLabel21.Text = "Search Results"
        '
        'xrGenerated
        '
        Me.xrGenerated.Dpi = 1.0!
        Me.xrGenerated.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!)
        Me.xrGenerated.LocationFloat = New DevExpress.Utils.PointFloat(6.40625!, 0.05833325!)
        Me.xrGenerated.Multiline = True
        Me.xrGenerated.Name = "xrGenerated"
        Me.xrGenerated.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrGenerated.SizeF = New System.Drawing.SizeF(1.979168!, 0.23!)
        Me.xrGenerated.StylePriority.UseFont = False
        Me.xrGenerated.StylePriority.UseTextAlignment = False
        Me.xrGenerated.Text = "12-Jun-2026 15:24"
        Me.xrGenerated.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        '
        'XrPageInfo1
        '
        Me.XrPageInfo1.Dpi = 1.0!
        Me.XrPageInfo1.Font = New DevExpress.Drawing.DXFont("Segoe UI", 8.0!)
        Me.XrPageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(7.4375!, 0.2883332!)
        Me.XrPageInfo1.Name = "XrPageInfo1"
        Me.XrPageInfo1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrPageInfo1.SizeF = New System.Drawing.SizeF(0.9479175!, 0.1333335!)
        Me.XrPageInfo1.StylePriority.UseFont = False
        Me.XrPageInfo1.StylePriority.UseTextAlignment = False
        Me.XrPageInfo1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        Me.XrPageInfo1.TextFormatString = "Page {0} of {1}"
        '
        'XrLine3
        '
        Me.XrLine3.BorderColor = System.Drawing.Color.LightGray
        Me.XrLine3.Dpi = 1.0!
        Me.XrLine3.ForeColor = System.Drawing.Color.LightGray
        Me.XrLine3.LocationFloat = New DevExpress.Utils.PointFloat(0.156249!, 1.310416!)
        Me.XrLine3.Name = "XrLine3"
        Me.XrLine3.SizeF = New System.Drawing.SizeF(8.229169!, 0.05208337!)
        Me.XrLine3.StylePriority.UseBorderColor = False
        Me.XrLine3.StylePriority.UseForeColor = False
        '
        'XrTable1
        '
        Me.XrTable1.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.XrTable1.Dpi = 1.0!
        Me.XrTable1.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.XrTable1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.XrTable1.LocationFloat = New DevExpress.Utils.PointFloat(0.15625!, 2.545834!)
        Me.XrTable1.Name = "XrTable1"
        Me.XrTable1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrTable1.Rows.AddRange(New DevExpress.XtraReports.UI.XRTableRow() {Me.XrTableRow1})
        Me.XrTable1.SizeF = New System.Drawing.SizeF(8.229168!, 0.3333333!)
        Me.XrTable1.StylePriority.UseBackColor = False
        Me.XrTable1.StylePriority.UseFont = False
        Me.XrTable1.StylePriority.UseForeColor = False
        Me.XrTable1.StylePriority.UseTextAlignment = False
        Me.XrTable1.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrTableRow1
        '
        Me.XrTableRow1.Cells.AddRange(New DevExpress.XtraReports.UI.XRTableCell() {Me.XrTableCell1, Me.xrVercap, Me.xrModifyCap, Me.xrOptField1Caption, Me.xrOptField2Caption})
        Me.XrTableRow1.Dpi = 1.0!
        Me.XrTableRow1.Name = "XrTableRow1"
        Me.XrTableRow1.Weight = 1.0R
        '
        'XrTableCell1
        '
        Me.XrTableCell1.Dpi = 1.0!
        Me.XrTableCell1.Multiline = True
        Me.XrTableCell1.Name = "XrTableCell1"
        Me.XrTableCell1.Text = "Document"
        Me.XrTableCell1.Weight = 1.8552158612795575R
        '
        'xrVercap
        '
        Me.xrVercap.Dpi = 1.0!
        Me.xrVercap.Multiline = True
        Me.xrVercap.Name = "xrVercap"
        Me.xrVercap.StylePriority.UseTextAlignment = False
        Me.xrVercap.Text = "Ver"
        Me.xrVercap.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.xrVercap.Weight = 0.2145354839568619R
        '
        'xrModifyCap
        '
        Me.xrModifyCap.Dpi = 1.0!
        Me.xrModifyCap.Multiline = True
        Me.xrModifyCap.Name = "xrModifyCap"
        Me.xrModifyCap.StylePriority.UseTextAlignment = False
        Me.xrModifyCap.Text = "Modified"
        Me.xrModifyCap.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        Me.xrModifyCap.Weight = 0.403530554145499R
        '
        'xrOptField1Caption
        '
        Me.xrOptField1Caption.Dpi = 1.0!
        Me.xrOptField1Caption.Multiline = True
        Me.xrOptField1Caption.Name = "xrOptField1Caption"
        Me.xrOptField1Caption.StylePriority.UseTextAlignment = False
        Me.xrOptField1Caption.Text = "Matter"
        Me.xrOptField1Caption.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.xrOptField1Caption.Weight = 0.8591595141902832R
        '
        'xrOptField2Caption
        '
        Me.xrOptField2Caption.Dpi = 1.0!
        Me.xrOptField2Caption.Multiline = True
        Me.xrOptField2Caption.Name = "xrOptField2Caption"
        Me.xrOptField2Caption.Text = "DocType"
        Me.xrOptField2Caption.Weight = 0.7028584020540785R
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrRunBy, Me.XrLabel5})
        Me.PageFooter.Dpi = 1.0!
        Me.PageFooter.HeightF = 0.2300001!
        Me.PageFooter.Name = "PageFooter"
        '
        'xrRunBy
        '
        Me.xrRunBy.Dpi = 1.0!
        Me.xrRunBy.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.0!)
        Me.xrRunBy.ForeColor = System.Drawing.Color.Silver
        Me.xrRunBy.LocationFloat = New DevExpress.Utils.PointFloat(6.241666!, 0.0!)
        Me.xrRunBy.Multiline = True
        Me.xrRunBy.Name = "xrRunBy"
        Me.xrRunBy.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrRunBy.SizeF = New System.Drawing.SizeF(2.143752!, 0.23!)
        Me.xrRunBy.StylePriority.UseFont = False
        Me.xrRunBy.StylePriority.UseForeColor = False
        Me.xrRunBy.StylePriority.UseTextAlignment = False
        Me.xrRunBy.Text = "runby"
        Me.xrRunBy.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel5
        '
        Me.XrLabel5.Dpi = 1.0!
        Me.XrLabel5.Font = New DevExpress.Drawing.DXFont("Arial", 9.0!, DevExpress.Drawing.DXFontStyle.Italic)
        Me.XrLabel5.ForeColor = System.Drawing.Color.Silver
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(0.2520822!, 0.0!)
        Me.XrLabel5.Multiline = True
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(2.8375!, 0.1845835!)
        Me.XrLabel5.StylePriority.UseFont = False
        Me.XrLabel5.StylePriority.UseForeColor = False
        Me.XrLabel5.Text = "This report was generated by MELRANEX DMS."
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrGroupName, Me.XrShape1})
        Me.GroupHeader1.Dpi = 1.0!
        Me.GroupHeader1.HeightF = 0.3333337!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'xrGroupName
        '
        Me.xrGroupName.Dpi = 1.0!
        Me.xrGroupName.ExpressionBindings.AddRange(New DevExpress.XtraReports.UI.ExpressionBinding() {New DevExpress.XtraReports.UI.ExpressionBinding("BeforePrint", "Text", "[ReportItems.xrGroupIndexName].[Text] + [GroupName] + ' (' + sumCount([GroupN" &
                    "ame]) + ' hits)'")})
        Me.xrGroupName.Font = New DevExpress.Drawing.DXFont("Segoe UI", 9.75!, DevExpress.Drawing.DXFontStyle.Bold)
        Me.xrGroupName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.xrGroupName.LocationFloat = New DevExpress.Utils.PointFloat(0.2520832!, 0.0!)
        Me.xrGroupName.Multiline = True
        Me.xrGroupName.Name = "xrGroupName"
        Me.xrGroupName.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.02083333!, 0.02083333!, 0.0!, 0.0!, 1.0!)
        Me.xrGroupName.SizeF = New System.Drawing.SizeF(5.560417!, 0.3333332!)
        Me.xrGroupName.StylePriority.UseFont = False
        Me.xrGroupName.StylePriority.UseForeColor = False
        Me.xrGroupName.StylePriority.UseTextAlignment = False
        XrSummary1.Running = DevExpress.XtraReports.UI.SummaryRunning.Group
        Me.xrGroupName.Summary = XrSummary1
        Me.xrGroupName.Text = "Group:"
        Me.xrGroupName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrShape1
        '
        Me.XrShape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XrShape1.BorderWidth = 0.5!
        Me.XrShape1.Dpi = 1.0!
        Me.XrShape1.ForeColor = System.Drawing.Color.LightGray
        Me.XrShape1.LineWidth = 0.5!
        Me.XrShape1.LocationFloat = New DevExpress.Utils.PointFloat(0.15625!, 0.0!)
        Me.XrShape1.Name = "XrShape1"
        Me.XrShape1.Shape = ShapeRectangle1
        Me.XrShape1.SizeF = New System.Drawing.SizeF(8.22!, 0.3333333!)
        Me.XrShape1.StylePriority.UseBackColor = False
        Me.XrShape1.StylePriority.UseBorderWidth = False
        Me.XrShape1.StylePriority.UseForeColor = False
        '
        'ReportHeader
        '
        Me.ReportHeader.Dpi = 1.0!
        Me.ReportHeader.HeightF = 0.0!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'ReportFooter
        '
        Me.ReportFooter.Dpi = 1.0!
        Me.ReportFooter.HeightF = 0.0!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'XrControlStyle1
        '
        Me.XrControlStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XrControlStyle1.BorderDashStyle = DevExpress.XtraPrinting.BorderDashStyle.Solid
        Me.XrControlStyle1.BorderWidth = 1.0!
        Me.XrControlStyle1.Name = "XrControlStyle1"
        Me.XrControlStyle1.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.0!, 0.0!, 0.0!, 0.0!, 1.0!)
        '
        'XrControlStyle2
        '
        Me.XrControlStyle2.Name = "XrControlStyle2"
        Me.XrControlStyle2.Padding = New DevExpress.XtraPrinting.PaddingInfo(0.0!, 0.0!, 0.0!, 0.0!, 1.0!)
        '
        'rptCOISearch
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMargin, Me.BottomMargin, Me.Detail, Me.PageHeader, Me.PageFooter, Me.GroupHeader1, Me.ReportHeader, Me.ReportFooter})
        Me.Dpi = 1.0!
        Me.Font = New DevExpress.Drawing.DXFont("Arial", 9.75!)
        Me.Margins = New DevExpress.Drawing.DXMargins(0.0!, 0.0!, 0.1145833!, 0.08500036!)
        Me.PageHeightF = 11.0!
        Me.PageWidthF = 8.5!
        Me.ReportUnit = DevExpress.XtraReports.UI.ReportUnit.HundredthsOfAnInch
        Me.ShowPreviewMarginLines = False
        Me.SnapGridSize = 0.1!
        Me.SnapGridStepCount = 2
        Me.StyleSheet.AddRange(New DevExpress.XtraReports.UI.XRControlStyle() {Me.XrControlStyle1, Me.XrControlStyle2})
        Me.Version = "25.2"
        XrWatermark1.Id = "Watermark1"
        Me.Watermarks.AddRange(New DevExpress.XtraPrinting.Drawing.Watermark() {XrWatermark1})
        CType(Me.xtSearchCriteria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents GroupHeader1 As DevExpress.XtraReports.UI.GroupHeaderBand
    Friend WithEvents xrGroupName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrDocument As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrOptField1 As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents xrFirmName As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents xrSearchfor As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents XrLabel12 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPictureBox1 As DevExpress.XtraReports.UI.XRPictureBox
    Public WithEvents XrLabel11 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine1 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrVercap As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrModifyCap As DevExpress.XtraReports.UI.XRTableCell
    Public WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrPath As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrDesc As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrShape1 As DevExpress.XtraReports.UI.XRShape
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents XrLine3 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents xrOptField1Caption As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrOptField2Caption As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrModified As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrVer As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrOptField2 As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents xrGenerated As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents XrLabel21 As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents xrSearchCriteriaLabel As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xtSearchCriteria As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents xrMatch As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrWordOrder As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrSearchfields As DevExpress.XtraReports.UI.XRTableCell
    Public WithEvents xrRunBy As DevExpress.XtraReports.UI.XRLabel
    Public WithEvents xrGroupIndexName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrLogo As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents XrControlStyle1 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents XrControlStyle2 As DevExpress.XtraReports.UI.XRControlStyle
    Friend WithEvents XrLine2 As DevExpress.XtraReports.UI.XRLine
End Class
