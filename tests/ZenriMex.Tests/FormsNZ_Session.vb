Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

' The N-Z dialog tests' client: the A-M tests' session with the user's settings and the main
' window; and the PDF files they open (one page a text, in a folder of their own).
Friend Module FormsNZSession
    Friend Sub StartClient()
        Start()
        If ZenriMex.MainModule.objUserDefaults Is Nothing Then
            ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        End If
        MainWindow()
    End Sub

    Friend Function NewPdf(ByVal ParamArray pageTexts() As String) As String
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        Dim strDir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(strDir)
        Dim strFile As String = System.IO.Path.Combine(strDir, "doc.pdf")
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
