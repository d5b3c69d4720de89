Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports Xunit

' The grid's Convert To Word, Excel and PowerPoint of a PDF: the PDF editor's export
' converters write the PDF's text, page by page, into a new folder under the user's file folder
' (<product folder>\<new id>\<name>.docx|xlsx|pptx; a new user's file folder is the seeded Documents folder
' of the user's home, where the test finds the folders the job wrote); no program is registered here to open the result.
Public Class MainTests_F_ConvertPdf

    ''' <summary>The text of each entry of an Office file whose name starts with strPart, in name order.</summary>
    Private Shared Function Parts(ByVal strFile As String, ByVal strPart As String) As String()
        Using zip As ZipArchive = ZipFile.OpenRead(strFile)
            Return zip.Entries.Where(Function(e) e.FullName.StartsWith(strPart)).OrderBy(Function(e) e.FullName).
                Select(Function(e) String.Join("|", XDocument.Load(e.Open()).Descendants().Where(Function(x) x.Name.LocalName = "t").Select(Function(x) x.Value))).ToArray
        End Using
    End Function

    <Fact>
    Public Sub ConvertToWordExcelAndPowerPointWriteThePagesText()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strOut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents")
        Dim before As String() = If(Directory.Exists(strOut), Directory.GetDirectories(strOut, "*", SearchOption.AllDirectories), New String() {})
        Try
            Dim original() As Byte = Nothing
            FormsNZ_Pdf_PdfEditor.SelectedPdf(frm, "report", original)
            frm.submnuCnvrtWord.PerformClick()
            frm.submnuCnvrtExcel.PerformClick()
            frm.submnuCnvrtPptx.PerformClick()
            Dim files As String() = Directory.GetDirectories(strOut, "*", SearchOption.AllDirectories).Except(before).SelectMany(Function(d) Directory.GetFiles(d)).ToArray
            Assert.Equal(3, files.Length)
            ' Word: a paragraph a line, the second page after a page break
            Dim strDocx As String = files.Single(Function(f) f.EndsWith(".docx"))
            Assert.Equal({"alpha|bravo"}, Parts(strDocx, "word/document.xml"))
            Using zip As ZipArchive = ZipFile.OpenRead(strDocx)
                Assert.Equal(1, XDocument.Load(zip.GetEntry("word/document.xml").Open()).Descendants().Count(Function(x) x.Name.LocalName = "br"))
            End Using
            ' Excel: a sheet a page (its cells point into the shared strings), PowerPoint: a slide a page
            Dim strXlsx As String = files.Single(Function(f) f.EndsWith(".xlsx"))
            Assert.Equal({"alpha|bravo"}, Parts(strXlsx, "xl/sharedStrings.xml"))
            Assert.Equal(2, Parts(strXlsx, "xl/worksheets/sheet").Length)
            Assert.Equal({"alpha", "bravo"}, Parts(files.Single(Function(f) f.EndsWith(".pptx")), "ppt/slides/slide"))
        Finally
            For Each strDir As String In If(Directory.Exists(strOut), Directory.GetDirectories(strOut, "*", SearchOption.AllDirectories).Except(before).ToList, Enumerable.Empty(Of String))
                If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
            Next
            CloseMain(frm)
        End Try
    End Sub
End Class
