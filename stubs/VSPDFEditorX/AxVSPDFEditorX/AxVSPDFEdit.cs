// Stand-in for the VSPDFEditorX ActiveX's WinForms wrapper AxVSPDFEditorX.AxVSPDFEdit: the PDF editor control of a
// host program. It opens a PDF (asking the host for a password through OnOpenPassword), shows the current page
// (PDFium through Docnet.Core) zoomed or fitted, pages through, finds text, edits pages with PDFsharp (insert, delete, rotate,
// crop, resize, insert pages of another PDF, extract pages to a file, a text stamp, a note), undoes and redoes
// those edits, prints, and saves. Page objects (drawings, annotations) cannot be picked here: there is never a
// selection, so the selection commands find nothing to work on. The activation-code call is accepted and does nothing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Annotations;
using PdfSharp.Pdf.IO;
using VSPDFEditorStandIn;
using VSPDFEditorX;

namespace AxVSPDFEditorX
{
    public class AxVSPDFEdit : UserControl, System.ComponentModel.ISupportInitialize
    {
        private byte[] data;
        private string password = "";
        private string fileName;
        private int current = 1;
        private int foundPage, foundAt;
        private int zoom = 100;
        private TxVSZoomMode zoomMode = TxVSZoomMode.VSZM_ZOOM;
        private Bitmap shown;
        private int updating;
        private readonly Stack<byte[]> undo = new Stack<byte[]>();
        private readonly Stack<byte[]> redo = new Stack<byte[]>();
        private readonly VSPDFPrinterObj printerObj;

        public event EventHandler OnClick;
        public event EventHandler OnPageChange;
        public event EventHandler OnSelectionChanged;
        public event IVSPDFEditEvents_OnContextPopupEventHandler OnContextPopup;
        public event IVSPDFEditEvents_OnKeyPressEventHandler OnKeyPress;
        public event IVSPDFEditEvents_OnObjectCreatedEventHandler OnObjectCreated;
        public event IVSPDFEditEvents_OnObjectPosChangedEventHandler OnObjectPosChanged;
        public event IVSPDFEditEvents_OnOpenPasswordEventHandler OnOpenPassword;

        public AxVSPDFEdit()
        {
            DoubleBuffered = true;
            AutoScroll = true;
            BackColor = Color.DimGray;
            printerObj = new VSPDFPrinterObj(this);
        }

        // A form's designer brackets the ActiveX's setup (BeginInit ... EndInit); nothing waits for it here.
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The ActiveX's saved state from the form's resources (nothing in it is needed here).</summary>
        public AxHost.State OcxState { get; set; }

        public void setActivationCode(string code, string licensee) { }

        public bool enableDefaultShortcuts { get; set; }
        public bool enableHyperlinks { get; set; }
        public bool enablePopupWindows { get; set; }
        public TxVSViewMode viewMode { get; set; }
        public TxVSViewerTool ViewerTool { get; set; }
        public VSPDFPrinterObj printer { get { return printerObj; } }

        /// <summary>True once the document differs from the file it was opened from.</summary>
        public bool Changed { get; private set; }
        public string Filename { get { return fileName; } }
        public bool canCopy { get { return data != null; } }
        public bool canPrint { get { return data != null; } }

        // ---- opening and saving ----

        /// <summary>Opens a PDF: 0 when it opened, 1 when no right password was given, 2 when it is no PDF.</summary>
        public int Load(string path, string pwd)
        {
            byte[] bytes;
            try { bytes = File.ReadAllBytes(path); }
            catch (Exception) { return 2; }
            string tried = pwd ?? "";
            int result = TryOpen(bytes, tried);
            if (result == 1 && OnOpenPassword != null)
            {
                var e = new IVSPDFEditEvents_OnOpenPasswordEvent { password = tried };
                OnOpenPassword(this, e);
                if (!string.IsNullOrEmpty(e.password) && e.password != tried)
                {
                    tried = e.password;
                    result = TryOpen(bytes, tried);
                }
            }
            if (result != 0)
                return result;
            data = bytes;
            password = tried;
            fileName = path;
            current = 1;
            Changed = false;
            undo.Clear();
            redo.Clear();
            ShowPage();
            return 0;
        }

        private static int TryOpen(byte[] bytes, string pwd)
        {
            try
            {
                PdfRender.PageCount(bytes, pwd);
                return 0;
            }
            catch (Docnet.Core.Exceptions.DocnetLoadDocumentException ex) when (ex.ErrorCode == 4)
            {
                return 1;
            }
            catch (Exception)
            {
                return 2;
            }
        }

        public bool IsPasswordOK(string path, string pwd)
        {
            try { return TryOpen(File.ReadAllBytes(path), pwd ?? "") == 0; }
            catch (Exception) { return false; }
        }

        /// <summary>A new document of one empty A4 page.</summary>
        public void New()
        {
            using (var document = new PdfDocument())
            {
                document.AddPage();
                data = Save(document);
            }
            password = "";
            fileName = null;
            current = 1;
            Changed = false;
            undo.Clear();
            redo.Clear();
            ShowPage();
        }

        /// <summary>Writes the document to path (every save mode writes it whole).</summary>
        public void SaveEx(string path, TxVSPDFSaveMode mode)
        {
            if (data == null)
                throw new InvalidOperationException("No document is open.");
            if (string.IsNullOrEmpty(password))
                File.WriteAllBytes(path, data);
            else
                using (PdfDocument document = Open())
                    document.Save(path);
            fileName = path;
            Changed = false;
        }

        private PdfDocument Open()
        {
            return string.IsNullOrEmpty(password)
                ? PdfReader.Open(new MemoryStream(data), PdfDocumentOpenMode.Modify)
                : PdfReader.Open(new MemoryStream(data), password, PdfDocumentOpenMode.Modify);
        }

        private static byte[] Save(PdfDocument document)
        {
            var output = new MemoryStream();
            document.Save(output, false);
            return output.ToArray();
        }

        /// <summary>Changes the document through PDFsharp, keeping the old one for undo.</summary>
        private void Edit(Action<PdfDocument> change)
        {
            if (data == null)
                throw new InvalidOperationException("No document is open.");
            using (PdfDocument document = Open())
            {
                change(document);
                undo.Push(data);
                redo.Clear();
                data = Save(document);
            }
            // Once written again by PDFsharp the file carries no password of its own.
            password = "";
            Changed = true;
            current = Math.Max(1, Math.Min(current, pageCount));
            ShowPage();
        }

        public bool UndoAvailable() { return undo.Count > 0; }
        public bool RedoAvailable() { return redo.Count > 0; }

        public void EditorUndo()
        {
            if (undo.Count == 0) return;
            redo.Push(data);
            data = undo.Pop();
            Changed = true;
            current = Math.Max(1, Math.Min(current, pageCount));
            ShowPage();
        }

        public void EditorRedo()
        {
            if (redo.Count == 0) return;
            undo.Push(data);
            data = redo.Pop();
            Changed = true;
            current = Math.Max(1, Math.Min(current, pageCount));
            ShowPage();
        }

        // ---- document information ----

        private string Info(Func<PdfDocumentInformation, string> field)
        {
            if (data == null) return "";
            using (PdfDocument document = Open())
                return field(document.Info) ?? "";
        }

        public string getAuthor { get { return Info(i => i.Author); } }
        public string getCreator { get { return Info(i => i.Creator); } }
        public string getKeywords { get { return Info(i => i.Keywords); } }
        public string getProducer { get { return Info(i => i.Producer); } }
        public string getSubject { get { return Info(i => i.Subject); } }
        public string getTitle { get { return Info(i => i.Title); } }

        /// <summary>The text of the current page.</summary>
        public string getPageText()
        {
            return data == null ? "" : PdfRender.Text(data, password, current - 1);
        }

        // ---- pages ----

        public int pageCount { get { return data == null ? 0 : PdfRender.PageCount(data, password); } }

        public short CurrentPage
        {
            get { return (short)(data == null ? 0 : current); }
            set
            {
                if (data == null || value < 1 || value > pageCount || value == current) return;
                current = value;
                ShowPage();
            }
        }

        private double PagePoints(bool width)
        {
            if (data == null) return 0;
            using (PdfDocument document = Open())
            {
                PdfPage page = document.Pages[current - 1];
                return width ? page.Width.Point : page.Height.Point;
            }
        }

        public double currentPageWidth { get { return PagePoints(true); } }
        public double currentPageHeight { get { return PagePoints(false); } }

        public void navigate(TxVSPDFPageNavigation where)
        {
            switch (where)
            {
                case TxVSPDFPageNavigation.VSPN_FIRSTPAGE: CurrentPage = 1; break;
                case TxVSPDFPageNavigation.VSPN_PREVPAGE: CurrentPage = (short)(current - 1); break;
                case TxVSPDFPageNavigation.VSPN_NEXTPAGE: CurrentPage = (short)(current + 1); break;
                case TxVSPDFPageNavigation.VSPN_LASTPAGE: CurrentPage = (short)pageCount; break;
            }
        }

        /// <summary>
        /// Finds the text from the last place found on (forward) or back, page by page from the current page, and
        /// shows the page it stands on; false when no further place holds it.
        /// </summary>
        public bool findText(string text, bool matchCase, bool forward)
        {
            if (data == null || string.IsNullOrEmpty(text)) return false;
            StringComparison how = matchCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            for (int page = current; page >= 1 && page <= pageCount; page += forward ? 1 : -1)
            {
                string pageText = PdfRender.Text(data, password, page - 1);
                bool again = page == foundPage;
                int at;
                if (forward)
                    at = pageText.IndexOf(text, again ? Math.Min(foundAt + 1, pageText.Length) : 0, how);
                else
                {
                    int start = Math.Min(again ? foundAt - 1 : pageText.Length - 1, pageText.Length - 1);
                    at = start < 0 ? -1 : pageText.LastIndexOf(text, start, how);
                }
                if (at < 0) continue;
                foundPage = page;
                foundAt = at;
                CurrentPage = (short)page;
                return true;
            }
            return false;
        }

        public void deletePage(int page)
        {
            Edit(d => d.Pages.RemoveAt(page - 1));
        }

        /// <summary>Deletes count pages from page from (1-based).</summary>
        public void deletePages(int from, int count)
        {
            Edit(d =>
            {
                for (int i = Math.Min(d.PageCount, from + count - 1); i >= Math.Max(1, from); i--)
                    d.Pages.RemoveAt(i - 1);
            });
        }

        /// <summary>An empty page after (or before) page, the size of that page.</summary>
        public void insertPage(int page, bool before)
        {
            Edit(d =>
            {
                PdfPage like = d.Pages[Math.Max(0, Math.Min(d.PageCount, page) - 1)];
                var added = new PdfPage { Width = like.Width, Height = like.Height };
                d.Pages.Insert(before ? page - 1 : page, added);
            });
            current = before ? page : page + 1;
            ShowPage();
        }

        public void setPageSize(int page, double width, double height)
        {
            Edit(d =>
            {
                d.Pages[page - 1].Width = XUnit.FromPoint(width);
                d.Pages[page - 1].Height = XUnit.FromPoint(height);
            });
        }

        /// <summary>Turns the current page a quarter right (clockwise) or left.</summary>
        public void rotatePage(bool clockwise)
        {
            Edit(d =>
            {
                PdfPage page = d.Pages[current - 1];
                page.Rotate = ((page.Rotate + (clockwise ? 90 : 270)) % 360);
            });
        }

        /// <summary>Cuts the margins (points) off the pages of the range.</summary>
        public void cropPages(string range, double top, double left, double bottom, double right)
        {
            Edit(d =>
            {
                foreach (int p in PageRange.Parse(range, d.PageCount))
                {
                    PdfPage page = d.Pages[p - 1];
                    PdfRectangle box = page.MediaBox;
                    page.CropBox = new PdfRectangle(new XPoint(box.X1 + left, box.Y1 + bottom), new XPoint(box.X2 - right, box.Y2 - top));
                }
            });
        }

        /// <summary>Inserts the pages of range of another PDF at the place asked for.</summary>
        public void insertPagesFromPDF(string path, string pwd, string range, TxVSPDFInsertPagesPosition position)
        {
            PdfDocument source = string.IsNullOrEmpty(pwd) ? PdfReader.Open(path, PdfDocumentOpenMode.Import) : PdfReader.Open(path, pwd, PdfDocumentOpenMode.Import);
            using (source)
                Edit(d =>
                {
                    List<int> pages = PageRange.Parse(range, source.PageCount);
                    int at;
                    switch (position)
                    {
                        case TxVSPDFInsertPagesPosition.VSPDFInsertPagesBegin: at = 0; break;
                        case TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeCurrentPage: at = current - 1; break;
                        case TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterCurrentPage: at = current; break;
                        default: at = d.PageCount; break;
                    }
                    if (position == TxVSPDFInsertPagesPosition.VSPDFInsertPagesOddPages)
                    {
                        // Interleaved: the inserted pages follow pages 1, 2, 3 ... in turn.
                        for (int i = 0; i < pages.Count; i++)
                            d.Pages.Insert(Math.Min(d.PageCount, 2 * i + 1), source.Pages[pages[i] - 1]);
                        return;
                    }
                    foreach (int p in pages)
                        d.Pages.Insert(at++, source.Pages[p - 1]);
                });
        }

        /// <summary>Writes the pages of range (e.g. "2-4", or one page number) to a new PDF file.</summary>
        public void extractPagesToFile(string path, object range)
        {
            using (PdfDocument document = Open())
            using (var target = new PdfDocument())
            {
                using (PdfDocument import = PdfReader.Open(new MemoryStream(Save(document)), PdfDocumentOpenMode.Import))
                    foreach (int p in PageRange.Parse(Convert.ToString(range), import.PageCount))
                        target.AddPage(import.Pages[p - 1]);
                target.Save(path);
            }
        }

        /// <summary>The current page as a bitmap file (format from the extension; BMP otherwise).</summary>
        public void savePageAsBitmap(string path)
        {
            using (Bitmap page = RenderPage(current, 150))
            {
                string ext = Path.GetExtension(path).ToLowerInvariant();
                page.Save(path, ext == ".png" ? System.Drawing.Imaging.ImageFormat.Png : ext == ".jpg" || ext == ".jpeg" ? System.Drawing.Imaging.ImageFormat.Jpeg : System.Drawing.Imaging.ImageFormat.Bmp);
            }
        }

        /// <summary>A stamp (the text in a framed box) drawn at the top right of the current page.</summary>
        public void CreateDesignStampEx(string caption, string text, int borderColor, int fillColor, int textColor)
        {
            Edit(d =>
            {
                PdfPage page = d.Pages[current - 1];
                using (XGraphics g = XGraphics.FromPdfPage(page, XGraphicsPdfPageOptions.Append))
                {
                    var font = new XFont("Arial", 18, XFontStyleEx.Bold);
                    XSize size = g.MeasureString(text, font);
                    var box = new XRect(page.Width.Point - size.Width - 56, 36, size.Width + 20, size.Height + 12);
                    g.DrawRoundedRectangle(new XPen(Rgb(borderColor), 2), new XSolidBrush(Rgb(fillColor)), box, new XSize(8, 8));
                    g.DrawString(text, font, new XSolidBrush(Rgb(textColor)), box, XStringFormats.Center);
                }
            });
        }

        private static XColor Rgb(int rgb)
        {
            // VB's RGB(r, g, b) packs red in the low byte.
            return XColor.FromArgb(rgb & 255, (rgb >> 8) & 255, (rgb >> 16) & 255);
        }

        /// <summary>An empty note at the top left of the current page.</summary>
        public void CreateTextAnnotation()
        {
            Edit(d =>
            {
                PdfPage page = d.Pages[current - 1];
                var note = new PdfTextAnnotation { Title = "", Contents = "", Icon = PdfTextAnnotationIcon.Note };
                note.Rectangle = new PdfRectangle(new XRect(36, 36, 24, 24));
                page.Annotations.Add(note);
            });
        }

        /// <summary>An image the user picks, placed at the top left of the current page at 72 dpi.</summary>
        public void CreateImage()
        {
            using (var dialog = new OpenFileDialog { Filter = "Images|*.png;*.jpg;*.jpeg;*.bmp;*.gif;*.tif;*.tiff" })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK)
                    return;
                Edit(d =>
                {
                    using (XGraphics g = XGraphics.FromPdfPage(d.Pages[current - 1], XGraphicsPdfPageOptions.Append))
                    using (XImage image = XImage.FromFile(dialog.FileName))
                        g.DrawImage(image, 36, 36);
                });
            }
        }

        // Commands on the selected page object. Objects cannot be picked in this stand-in, so there is never
        // a selection and these find nothing to work on.
        public object getSelectionObject() { return null; }
        public void ClearSelection() { }
        public void CopyToClipboard() { }
        public void CopyGraphicSelectionToClipboard() { }
        public void CutToClipboard() { }
        public void PasteFromClipboard() { }
        public void GroupSelection() { }
        public void UnGroupSelection() { }
        public void CreateBezier() { }

        // ---- showing the page ----

        public void beginUpdate() { updating++; }

        public void endUpdate()
        {
            if (updating > 0 && --updating == 0)
                ShowPage();
        }

        public int Zoom
        {
            get { return zoom; }
            set
            {
                zoom = Math.Max(5, Math.Min(1600, value));
                zoomMode = TxVSZoomMode.VSZM_ZOOM;
                Relayout();
            }
        }

        public TxVSZoomMode ZoomMode
        {
            get { return zoomMode; }
            set
            {
                zoomMode = value;
                Relayout();
            }
        }

        internal Bitmap RenderPage(int page, double dpi)
        {
            return PdfRender.Page(data, password, page - 1, dpi);
        }

        private void ShowPage()
        {
            if (updating > 0)
                return;
            Bitmap old = shown;
            shown = data == null ? null : RenderPage(current, 96);
            if (old != null)
                old.Dispose();
            Relayout();
            if (OnPageChange != null)
                OnPageChange(this, EventArgs.Empty);
        }

        private void Relayout()
        {
            if (shown != null)
            {
                if (zoomMode == TxVSZoomMode.VSZM_ACTUAL)
                    zoom = 100;
                else if (zoomMode == TxVSZoomMode.VSZM_FITTOWIN)
                    zoom = Math.Max(5, (int)(100 * Math.Min((double)ClientSize.Width / shown.Width, (double)ClientSize.Height / shown.Height)));
                else if (zoomMode == TxVSZoomMode.VSZM_FITTOW)
                    zoom = Math.Max(5, (int)(100.0 * (ClientSize.Width - SystemInformation.VerticalScrollBarWidth) / shown.Width));
                AutoScrollMinSize = new Size(shown.Width * zoom / 100, shown.Height * zoom / 100);
            }
            else
                AutoScrollMinSize = Size.Empty;
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Relayout();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (shown == null)
                return;
            int w = shown.Width * zoom / 100, h = shown.Height * zoom / 100;
            int x = w < ClientSize.Width ? (ClientSize.Width - w) / 2 : AutoScrollPosition.X;
            int y = h < ClientSize.Height ? (ClientSize.Height - h) / 2 : AutoScrollPosition.Y;
            e.Graphics.DrawImage(shown, x, y, w, h);
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button == MouseButtons.Left && OnClick != null)
                OnClick(this, EventArgs.Empty);
            if (e.Button == MouseButtons.Right && OnContextPopup != null)
                OnContextPopup(this, new IVSPDFEditEvents_OnContextPopupEvent());
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (OnKeyPress != null)
                OnKeyPress(this, new IVSPDFEditEvents_OnKeyPressEvent { key = (int)e.KeyCode });
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && shown != null)
                shown.Dispose();
            base.Dispose(disposing);
        }
    }
}
