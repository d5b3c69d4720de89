Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Annotations
Imports PdfSharp.Pdf.IO
Imports PdfSharp.Pdf.Signatures

Namespace PFXSign

    ''' <summary>Where the signature image stands beside the signature text.</summary>
    Public Enum SignatureImageType
        Left = 0
        Right = 1
    End Enum

    ''' <summary>The corner of the page a visible signature is placed in.</summary>
    Public Enum SignaturePosition
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        BottomRight = 3
    End Enum

    ''' <summary>What the loaded document says about itself.</summary>
    Public Class PDFDocumentProperties
        Public Property NumberOfPages As Integer
    End Class

    ''' <summary>
    ''' Signs a PDF digitally with the certificate of a .pfx file (PDFsharp's signature handler and
    ''' its CMS signer, SHA-256). LoadPDFDocument takes the document, LoadCertificate opens the .pfx
    ''' with its password; a visible signature shows SignatureText (one line a row) with
    ''' SignatureImage beside it in a corner of SignaturePage; ApplyDigitalSignature gives the signed
    ''' file. The document is written anew, so signatures it had already are no longer intact.
    ''' </summary>
    Public Class PDFSign

        Private Const BOX_WIDTH As Double = 200
        Private Const BOX_HEIGHT As Double = 70
        Private Const MARGIN As Double = 36

        Private pdfBytes As Byte()

        Public Property DigitalSignatureCertificate As X509Certificate2
        Public Property VisibleSignature As Boolean
        ''' <summary>The page the visible signature goes on, from 1.</summary>
        Public Property SignaturePage As Integer = 1
        Public Property SignatureBasicPosition As SignaturePosition = SignaturePosition.BottomRight
        Public Property SignerContactInformation As String = ""
        Public Property SignedBy As String = ""
        Public Property SignatureText As String = ""
        ''' <summary>The picture of the signature (the bytes of an image file), or Nothing.</summary>
        Public Property SignatureImage As Byte()
        Public Property SignatureImagePosition As SignatureImageType = SignatureImageType.Left
        ''' <summary>Adds the signature to those the document has (the file is written anew either way).</summary>
        Public Property AppendSignature As Boolean
        Public ReadOnly Property DocumentProperties As New PDFDocumentProperties

        ''' <summary>Takes the document to sign and reads its page count.</summary>
        Public Sub LoadPDFDocument(ByVal bytes As Byte())
            pdfBytes = bytes
            Using ms As New MemoryStream(bytes)
                Using doc As PdfDocument = PdfReader.Open(ms, PdfDocumentOpenMode.Import)
                    DocumentProperties.NumberOfPages = doc.PageCount
                End Using
            End Using
        End Sub

        ''' <summary>The certificate with its private key from the bytes of a .pfx file.</summary>
        Public Function LoadCertificate(ByVal pfx As Byte(), ByVal strPassword As String) As X509Certificate2
            Return New X509Certificate2(pfx, strPassword, X509KeyStorageFlags.Exportable)
        End Function

        ''' <summary>The document signed with DigitalSignatureCertificate.</summary>
        Public Function ApplyDigitalSignature() As Byte()
            If pdfBytes Is Nothing Then Throw New InvalidOperationException("No document is loaded.")
            If DigitalSignatureCertificate Is Nothing OrElse Not DigitalSignatureCertificate.HasPrivateKey Then Throw New InvalidOperationException("No certificate with a private key is set.")
            Using input As New MemoryStream(pdfBytes)
                Using doc As PdfDocument = PdfReader.Open(input, PdfDocumentOpenMode.Modify)
                    Dim intPage As Integer = Math.Max(1, Math.Min(SignaturePage, doc.PageCount))
                    Dim options As New DigitalSignatureOptions With {
                        .ContactInfo = If(SignerContactInformation, ""),
                        .Reason = "Signed by " & If(SignedBy, ""),
                        .Location = "",
                        .AppName = "PDFSignDll",
                        .PageIndex = intPage - 1,
                        .Rectangle = If(VisibleSignature, Box(doc.Pages(intPage - 1)), New XRect),
                        .AppearanceHandler = If(VisibleSignature, New Appearance(Me), Nothing)}
                    Dim signer As New PdfSharpDefaultSigner(DigitalSignatureCertificate, PdfMessageDigestType.SHA256, Nothing)
                    DigitalSignatureHandler.ForDocument(doc, signer, options)
                    Using output As New MemoryStream
                        doc.Save(output, False)
                        Return output.ToArray()
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>The signature box in the chosen corner of the page (PDF points, origin bottom left).</summary>
        Private Function Box(ByVal page As PdfPage) As XRect
            Dim w As Double = page.Width.Point, h As Double = page.Height.Point
            Dim x As Double = If(SignatureBasicPosition = SignaturePosition.TopLeft OrElse SignatureBasicPosition = SignaturePosition.BottomLeft, MARGIN, w - MARGIN - BOX_WIDTH)
            Dim y As Double = If(SignatureBasicPosition = SignaturePosition.TopLeft OrElse SignatureBasicPosition = SignaturePosition.TopRight, h - MARGIN - BOX_HEIGHT, MARGIN)
            Return New XRect(x, y, BOX_WIDTH, BOX_HEIGHT)
        End Function

        ''' <summary>
        ''' Draws the visible signature: the picture and the text are drawn into a bitmap, which
        ''' fills the box (so no PDF font has to be found).
        ''' </summary>
        Private Class Appearance
            Implements IAnnotationAppearanceHandler

            Private ReadOnly sign As PDFSign

            Public Sub New(ByVal sign As PDFSign)
                Me.sign = sign
            End Sub

            Public Sub DrawAppearance(ByVal gfx As XGraphics, ByVal rect As XRect) Implements IAnnotationAppearanceHandler.DrawAppearance
                Const SCALE As Integer = 4
                Using bmp As New Bitmap(CInt(rect.Width * SCALE), CInt(rect.Height * SCALE))
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        Dim textArea As New RectangleF(0, 0, bmp.Width, bmp.Height)
                        If sign.SignatureImage IsNot Nothing AndAlso sign.SignatureImage.Length > 0 Then
                            Using ms As New MemoryStream(sign.SignatureImage), img As Image = Image.FromStream(ms)
                                Dim side As Integer = bmp.Height
                                Dim scaleTo As Double = Math.Min(side / img.Width, side / img.Height)
                                Dim iw As Integer = CInt(img.Width * scaleTo), ih As Integer = CInt(img.Height * scaleTo)
                                Dim ix As Integer = If(sign.SignatureImagePosition = SignatureImageType.Left, 0, bmp.Width - side)
                                g.DrawImage(img, ix + (side - iw) \ 2, (side - ih) \ 2, iw, ih)
                                textArea = If(sign.SignatureImagePosition = SignatureImageType.Left,
                                              New RectangleF(side + 4, 0, bmp.Width - side - 4, bmp.Height),
                                              New RectangleF(0, 0, bmp.Width - side - 4, bmp.Height))
                            End Using
                        End If
                        Using font As New Font(FontFamily.GenericSansSerif, 7 * SCALE, FontStyle.Regular, GraphicsUnit.Point)
                            g.DrawString(If(sign.SignatureText, ""), font, Brushes.Black, textArea)
                        End Using
                    End Using
                    Using png As New MemoryStream
                        bmp.Save(png, Imaging.ImageFormat.Png)
                        png.Position = 0
                        gfx.DrawImage(XImage.FromStream(png), 0, 0, rect.Width, rect.Height)
                    End Using
                End Using
            End Sub
        End Class

    End Class

End Namespace
