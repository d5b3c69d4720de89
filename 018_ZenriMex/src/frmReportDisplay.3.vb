Imports System.Drawing.Drawing2D
Imports DevExpress.XtraReports.UI
Imports MelranexBL

''' <summary>
''' Shows a report as a grid with a print preview: a built-in report (openRep) over the rows the
''' caller read for it (dtReports), or a custom report (its layout rep) over the rows its search
''' found.
''' </summary>
Partial Public Class frmReportDisplay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>The built-in reports.</summary>
    Public Enum ReportName
        FilesByExtension
        FilesByCabinet
        FilesByUser
        FilesCheckOutUser
        OCRSummary
        chekOutFiles
        AssignedProfile
        ListUserOwner
        ListUserByGroup
        FileVersion
        NewFilesByCabinet
        NewFilesAddedByUser
        TotalFilesByProfile
    End Enum

    Private openRep As ReportName
    Private dtReports As DataTable
    Private ds1 As New DataSet
    Private report1 As XtraReport_Main
    ''' <summary>0 on the first build of the report, when the charts are added.</summary>
    Private intLoad As Integer
    Private xtraBarchart As XRPictureBox
    Private xtraPieChart As XRPictureBox
    Private repCustom As IReport_Master

    ''' <summary>A built-in report over the rows read for it.</summary>
    Public Sub New(ByVal rpt As ReportName, ByVal dtReport As DataTable)
        InitializeComponent()
        openRep = rpt
        dtReports = dtReport
    End Sub

    ''' <summary>A custom report (its columns and sort) over the rows of its search.</summary>
    Public Sub New(ByVal rep As IReport_Master, ByVal dtSearchTab As DataTable, ByVal strName As String)
        InitializeComponent()
        repCustom = rep
        dtReports = dtSearchTab
        Me.Text = strDVTitleClient & " - " & strName
    End Sub

    Private Sub frmReportDisplay_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If repCustom IsNot Nothing Then
                report1 = New XtraReport_Main
                gdReport.DataSource = dtReports
                SetColumnsReport(repCustom, dtReports)
                report1.PrintableComponentContainer1.PrintableComponent = gdReport
            Else
                GetReport()
            End If
            intLoad += 1
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The two charts of a count report: the counts (the table's last column) by name (the
    ''' column after the serial number) as bars and as a pie.
    ''' </summary>
    Private Sub GetChart()
        Dim names As New List(Of String)
        Dim counts As New List(Of Double)
        If dtReports IsNot Nothing AndAlso dtReports.Columns.Count >= 3 Then
            For Each r As DataRow In dtReports.Rows
                names.Add(Convert.ToString(r(1)))
                Dim v As Double
                Double.TryParse(Convert.ToString(r(dtReports.Columns.Count - 1)), v)
                counts.Add(v)
            Next
        End If
        Dim total As Double = Math.Max(counts.Sum(), 1)
        Dim colours() As Color = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Teal, Color.Coral, Color.SlateGray}
        Dim bars As New Bitmap(600, 400)
        Using g As Graphics = Graphics.FromImage(bars)
            g.Clear(Color.White)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim max As Double = Math.Max(If(counts.Count > 0, counts.Max(), 1), 1)
            Dim w As Single = CSng(560 / Math.Max(counts.Count, 1))
            For i As Integer = 0 To counts.Count - 1
                Dim h As Single = CSng(330 * counts(i) / max)
                Using b As New SolidBrush(colours(i Mod colours.Length))
                    g.FillRectangle(b, 20 + i * w + 4, 360 - h, w - 8, h)
                End Using
                g.DrawString(names(i), SystemFonts.DefaultFont, Brushes.Black, New RectangleF(20 + i * w, 364, w, 30))
            Next
        End Using
        Dim pie As New Bitmap(500, 500)
        Using g As Graphics = Graphics.FromImage(pie)
            g.Clear(Color.White)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim start As Single = 0
            For i As Integer = 0 To counts.Count - 1
                Dim sweep As Single = CSng(360 * counts(i) / total)
                Using b As New SolidBrush(colours(i Mod colours.Length))
                    g.FillPie(b, 50, 20, 400, 400, start, sweep)
                    g.FillRectangle(b, 20, 440 + (i Mod 3) * 18, 12, 12)
                End Using
                g.DrawString(names(i) & " (" & counts(i) & ")", SystemFonts.DefaultFont, Brushes.Black, 36 + (i \ 3) * 150, 438 + (i Mod 3) * 18)
                start += sweep
            Next
        End Using
        xtraBarchart = New XRPictureBox With {.Name = "xtraBarchart", .Image = bars, .Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage}
        xtraPieChart = New XRPictureBox With {.Name = "xtraPieChart", .Image = pie, .Sizing = DevExpress.XtraPrinting.ImageSizeMode.StretchImage}
    End Sub

    ''' <summary>Lays the finished report out into its pages.</summary>
    Private Sub ReportCreation()
        report1.CreateDocument()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            If report1 Is Nothing Then Exit Sub
            report1.CreateDocument()
            Using tool As New ReportPrintTool(report1)
                tool.ShowPreviewDialog()
            End Using
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

End Class
