Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

' PDF files the N-Z dialog tests open: one page a text, in a folder of their own.
Friend Module FormsNZPdf
    Friend Function NewPdf(ByVal ParamArray pageTexts() As String) As String
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim strFile As String = IO.Path.Combine(strDir, "doc.pdf")
        Using doc As New PdfDocument
            For Each strText As String In pageTexts
                Dim page As PdfPage = doc.AddPage()
                Using g As XGraphics = XGraphics.FromPdfPage(page)
                    g.DrawString(strText, New XFont("Arial", 14), XBrushes.Black, 72, 144)
                End Using
            Next
            doc.Save(strFile)
        End Using
        Return strFile
    End Function
End Module
