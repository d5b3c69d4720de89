Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports UglyToad.PdfPig

''' <summary>
''' Pulls the text out of a document for the full-text index: plain text files, HTML and XML (tags
''' dropped), RTF (control words dropped), PDF (the text of each page, PdfPig) and the Office Open
''' XML documents .docx, .xlsx and .pptx (the text of their XML parts). IsParseable says whether a
''' file is of a kind it reads.
''' </summary>
Public Class Parser

    Private Shared ReadOnly PlainTypes As String() = {".txt", ".csv", ".log", ".ini", ".xml", ".htm", ".html"}
    Private Shared ReadOnly OtherTypes As String() = {".rtf", ".pdf", ".docx", ".xlsx", ".pptx"}

    ''' <summary>True for an existing file of a kind Parse reads.</summary>
    Public Shared Function IsParseable(ByVal strPath As String) As Boolean
        If String.IsNullOrEmpty(strPath) OrElse Not File.Exists(strPath) Then Return False
        Dim strExt As String = Path.GetExtension(strPath).ToLowerInvariant
        Return PlainTypes.Contains(strExt) OrElse OtherTypes.Contains(strExt)
    End Function

    ''' <summary>The text of the file ("" for a kind it does not read).</summary>
    Public Shared Function Parse(ByVal strPath As String) As String
        Select Case Path.GetExtension(strPath).ToLowerInvariant
            Case ".txt", ".csv", ".log", ".ini"
                Return File.ReadAllText(strPath)
            Case ".xml", ".htm", ".html"
                Return MarkupText(File.ReadAllText(strPath))
            Case ".rtf"
                Return RtfText(File.ReadAllText(strPath, Encoding.GetEncoding(1252)))
            Case ".pdf"
                Dim sb As New StringBuilder
                Using doc As PdfDocument = PdfDocument.Open(strPath)
                    For Each page As Content.Page In doc.GetPages()
                        sb.AppendLine(page.Text)
                    Next
                End Using
                Return sb.ToString
            Case ".docx"
                Return OpenXmlText(strPath, Function(n) n = "word/document.xml")
            Case ".pptx"
                Return OpenXmlText(strPath, Function(n) n.StartsWith("ppt/slides/slide") AndAlso n.EndsWith(".xml"))
            Case ".xlsx"
                Return OpenXmlText(strPath, Function(n) n = "xl/sharedStrings.xml" OrElse (n.StartsWith("xl/worksheets/sheet") AndAlso n.EndsWith(".xml")))
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>Text of HTML or XML: scripts, styles and tags dropped, entities decoded.</summary>
    Private Shared Function MarkupText(ByVal strText As String) As String
        strText = Regex.Replace(strText, "<(script|style)[^>]*>.*?</\1>", " ", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        strText = Regex.Replace(strText, "<[^>]*>", " ")
        Return Net.WebUtility.HtmlDecode(strText)
    End Function

    ''' <summary>
    ''' Text of RTF: groups that hold no text (font and colour tables, pictures, \* destinations)
    ''' skipped, \par and \line as line breaks, \tab, \'hh and \uN as their characters.
    ''' </summary>
    Private Shared Function RtfText(ByVal strRtf As String) As String
        Dim sb As New StringBuilder
        Dim skipDepth As New Stack(Of Boolean)
        Dim skipping As Boolean = False
        Dim i As Integer = 0
        While i < strRtf.Length
            Dim ch As Char = strRtf(i)
            If ch = "{"c Then
                skipDepth.Push(skipping)
                i += 1
            ElseIf ch = "}"c Then
                skipping = If(skipDepth.Count > 0, skipDepth.Pop(), False)
                i += 1
            ElseIf ch = "\"c Then
                Dim m As Match = Regex.Match(strRtf.Substring(i), "^\\([a-zA-Z]+)(-?\d+)? ?|^\\'([0-9a-fA-F]{2})|^\\(.)")
                Dim strWord As String = m.Groups(1).Value
                If m.Groups(3).Success Then
                    If Not skipping Then sb.Append(Encoding.GetEncoding(1252).GetString(New Byte() {Convert.ToByte(m.Groups(3).Value, 16)}))
                ElseIf m.Groups(4).Success Then
                    If m.Groups(4).Value = "*" Then skipping = True Else If Not skipping AndAlso "\{}".Contains(m.Groups(4).Value) Then sb.Append(m.Groups(4).Value)
                ElseIf {"fonttbl", "colortbl", "stylesheet", "info", "pict", "header", "footer", "listtable", "listoverridetable"}.Contains(strWord) Then
                    skipping = True
                ElseIf Not skipping Then
                    Select Case strWord
                        Case "par", "line" : sb.AppendLine()
                        Case "tab" : sb.Append(vbTab)
                        Case "u" : sb.Append(ChrW(CInt(m.Groups(2).Value) And &HFFFF))
                    End Select
                End If
                i += Math.Max(m.Length, 1)
            Else
                If Not skipping AndAlso ch <> vbCr AndAlso ch <> vbLf Then sb.Append(ch)
                i += 1
            End If
        End While
        Return sb.ToString
    End Function

    ''' <summary>Text of the chosen XML parts of an Office Open XML file, a line per paragraph or cell.</summary>
    Private Shared Function OpenXmlText(ByVal strPath As String, ByVal wanted As Func(Of String, Boolean)) As String
        Dim sb As New StringBuilder
        Using zip As ZipArchive = ZipFile.OpenRead(strPath)
            For Each entry As ZipArchiveEntry In zip.Entries.Where(Function(en) wanted(en.FullName)).OrderBy(Function(en) en.FullName)
                Dim xdoc As XDocument
                Using s As Stream = entry.Open()
                    xdoc = XDocument.Load(s)
                End Using
                ' Word and PowerPoint: runs of text (t) in paragraphs (p). Excel: shared strings (si)
                ' and the values (v) of cells that are not shared strings.
                For Each el As XElement In xdoc.Descendants().Where(Function(x) x.Name.LocalName = "p" OrElse x.Name.LocalName = "si" OrElse
                                                                        (x.Name.LocalName = "c" AndAlso CStr(x.Attribute("t")) <> "s"))
                    Dim strLine As String = String.Concat(el.Descendants().Where(Function(x) x.Name.LocalName = "t" OrElse x.Name.LocalName = "v").Select(Function(x) x.Value))
                    If strLine <> "" Then sb.AppendLine(strLine)
                Next
            Next
        End Using
        Return sb.ToString
    End Function

End Class
