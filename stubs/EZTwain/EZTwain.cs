// Stand-in for the EZTwain module (EZTwain's .NET wrapper of its native DLL) as the indexing
// service calls it: settings and logging, page counts, loading a page of an image (TIFF, ...)
// or PDF file as a "DIB" handle, "OCR" of a loaded page, and writing pages to a multipage PDF.
// There is no recognition engine here: a page's text is its text layer (the text a PDF page
// draws); an image page has none, so it gives no text.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Content;
using PdfSharp.Pdf.Content.Objects;
using PdfSharp.Pdf.IO;

public static class EZTwain
{
    /// <summary>A loaded page: an image, or a PDF page (kept in its imported document).</summary>
    private sealed class Dib
    {
        public Bitmap Image;
        public PdfPage Page;
        public string TextLayer = "";
    }

    private static readonly Dictionary<IntPtr, Dib> dibs = new Dictionary<IntPtr, Dib>();
    private static int nextHandle;
    private static int pageToLoad;
    private static string recognized = "";
    private static bool appendToFile;
    private static string multipagePath;
    private static PdfDocument multipage;
    private static string logFolder = "";
    private static bool logging;

    public static void SetAppTitle(string title) { Log("SetAppTitle " + title); }

    public static void SetApplicationKey(int key) { }

    public static void SetLogFolder(string folder) { logFolder = folder ?? ""; }

    public static void LogFile(int level) { logging = level != 0; }

    public static void SuppressErrorMessages(bool suppress) { }

    /// <summary>The text-layer reader stands for the OCR engine, so OCR is available.</summary>
    public static bool OCR_IsAvailable() { return true; }

    public static bool OCR_IsEngineAvailable(int engine) { return engine == 1; }

    public static int OCR_SelectEngine(int engine) { return engine == 1 ? 1 : 0; }

    public static void OCR_SetEngineKey(string key) { }

    /// <summary>The number of pages of an image or PDF file; 0 when it can't be read.</summary>
    public static int PagesInFile(string path)
    {
        try
        {
            if (IsPdf(path))
                using (PdfDocument doc = PdfReader.Open(path, PdfDocumentOpenMode.Import))
                    return doc.PageCount;
            using (Image image = Image.FromFile(path))
                return image.GetFrameCount(FrameDimension.Page);
        }
        catch (Exception ex)
        {
            Log("PagesInFile " + path + ": " + ex.Message);
            return 0;
        }
    }

    /// <summary>The page (0-based) the next DIB_LoadFromFilename loads.</summary>
    public static void DIB_SelectPageToLoad(int page) { pageToLoad = page; }

    public static IntPtr DIB_LoadFromFilename(string path)
    {
        IntPtr dib = DIB_LoadPage(path, pageToLoad);
        pageToLoad = 0;
        return dib;
    }

    /// <summary>Loads a page (0-based) of a file; IntPtr.Zero when there is no such page.</summary>
    public static IntPtr DIB_LoadPage(string path, int page)
    {
        try
        {
            var dib = new Dib();
            if (IsPdf(path))
            {
                PdfDocument doc = PdfReader.Open(path, PdfDocumentOpenMode.Import);
                if (page < 0 || page >= doc.PageCount)
                    return IntPtr.Zero;
                dib.Page = doc.Pages[page];
                dib.TextLayer = TextOf(ContentReader.ReadContent(dib.Page)).Trim();
            }
            else
            {
                using (Image image = Image.FromFile(path))
                {
                    if (page < 0 || page >= image.GetFrameCount(FrameDimension.Page))
                        return IntPtr.Zero;
                    image.SelectActiveFrame(FrameDimension.Page, page);
                    dib.Image = new Bitmap(image);
                }
            }
            lock (dibs)
            {
                IntPtr handle = new IntPtr(++nextHandle);
                dibs[handle] = dib;
                return handle;
            }
        }
        catch (Exception ex)
        {
            Log("DIB_LoadPage " + path + ": " + ex.Message);
            return IntPtr.Zero;
        }
    }

    public static void DIB_Free(IntPtr dib)
    {
        lock (dibs)
        {
            if (dibs.TryGetValue(dib, out Dib d))
            {
                if (d.Image != null)
                    d.Image.Dispose();
                dibs.Remove(dib);
            }
        }
    }

    /// <summary>"Recognizes" a page: its text layer. Gives the number of characters found.</summary>
    public static int OCR_RecognizeDib(IntPtr dib)
    {
        Dib d = Find(dib);
        recognized = d == null ? "" : d.TextLayer;
        return recognized.Length;
    }

    /// <summary>The text of the last recognized page.</summary>
    public static string OCR_Text() { return recognized; }

    /// <summary>
    /// The next page written gets the recognized text as its text layer. A PDF page written
    /// keeps the text layer it has; an image has no text to add.
    /// </summary>
    public static void OCR_WriteTextToPDF() { }

    public static void SetFileAppendFlag(bool append) { appendToFile = append; }

    /// <summary>Starts a PDF file that DibWritePage adds pages to (to its end when appending).</summary>
    public static int BeginMultipageFile(string path)
    {
        try
        {
            multipagePath = path;
            multipage = appendToFile && File.Exists(path) ? PdfReader.Open(path, PdfDocumentOpenMode.Modify) : new PdfDocument();
            return 0;
        }
        catch (Exception ex)
        {
            Log("BeginMultipageFile " + path + ": " + ex.Message);
            multipage = null;
            return -1;
        }
    }

    public static int DibWritePage(IntPtr dib)
    {
        Dib d = Find(dib);
        if (d == null || multipage == null)
            return -1;
        if (d.Page != null)
        {
            multipage.AddPage(d.Page);
            return 0;
        }
        PdfPage page = multipage.AddPage();
        page.Width = XUnit.FromPoint(d.Image.Width * 72.0 / Math.Max(1f, d.Image.HorizontalResolution));
        page.Height = XUnit.FromPoint(d.Image.Height * 72.0 / Math.Max(1f, d.Image.VerticalResolution));
        using (var png = new MemoryStream())
        {
            d.Image.Save(png, ImageFormat.Png);
            png.Position = 0;
            using (XGraphics gfx = XGraphics.FromPdfPage(page))
            using (XImage image = XImage.FromStream(png))
                gfx.DrawImage(image, 0, 0, page.Width.Point, page.Height.Point);
        }
        return 0;
    }

    public static int EndMultipageFile()
    {
        if (multipage == null)
            return -1;
        try
        {
            if (multipage.PageCount > 0)
                multipage.Save(multipagePath);
            multipage.Dispose();
            return 0;
        }
        finally
        {
            multipage = null;
        }
    }

    private static Dib Find(IntPtr dib)
    {
        lock (dibs)
            return dibs.TryGetValue(dib, out Dib d) ? d : null;
    }

    private static bool IsPdf(string path)
    {
        return string.Equals(Path.GetExtension(path), ".pdf", StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>The strings a page's content shows (Tj, TJ, ' and "), a line per text object.</summary>
    private static string TextOf(CObject content)
    {
        var text = new StringBuilder();
        if (content is COperator op)
        {
            OpCodeName name = op.OpCode.OpCodeName;
            if (name == OpCodeName.ET)
                text.AppendLine();
            if (name == OpCodeName.Tj || name == OpCodeName.TJ || name == OpCodeName.QuoteSingle || name == OpCodeName.QuoteDouble)
                foreach (CObject operand in op.Operands)
                    text.Append(TextOf(operand));
        }
        else if (content is CArray array)
        {
            foreach (CObject item in array)
                text.Append(TextOf(item));
        }
        else if (content is CSequence sequence)
        {
            foreach (CObject item in sequence)
                text.Append(TextOf(item));
        }
        else if (content is CString str)
        {
            text.Append(str.Value);
        }
        return text.ToString();
    }

    private static void Log(string line)
    {
        if (!logging || logFolder == "")
            return;
        try
        {
            File.AppendAllText(Path.Combine(logFolder, "EZTwain.log"), DateTime.Now.ToString("s") + " " + line + Environment.NewLine);
        }
        catch (IOException)
        {
        }
    }
}
