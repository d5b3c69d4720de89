// Stand-in for the body of GdPicture's GdViewer control (shared by GdPicture.GdViewer and GdPicture10.GdViewer):
// shows a page of an image (from an id or a file) or of a PDF (rendered by PDFium), pages through, zooms
// (by factor or to fit), scrolls, pans, draws and edits a selection rectangle, and raises the viewer's events.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;

namespace GdPictureStandIn
{
    [ToolboxItem(false)]
    public class ViewerCore : UserControl
    {
        private readonly List<Bitmap> imagePages = new List<Bitmap>();
        private byte[] pdf;
        private Bitmap shown;
        private int page = 1;
        private double zoom = 1.0;
        protected FitMode fit = FitMode.Custom;
        protected DragMode drag = DragMode.None;
        protected WheelMode wheel = WheelMode.Zoom;
        private Rectangle? rect;
        private Point dragStart;
        private Point panStart;
        private bool dragging;
        private Point mouseInDocument;

        public ViewerCore()
        {
            DoubleBuffered = true;
            AutoScroll = true;
            BackColor = Color.Silver;
            SetStyle(ControlStyles.Selectable, true);
        }

        // ---- events the forms handle ----

        public delegate void PageDisplayedEventHandler();
        public delegate void AfterZoomChangeEventHandler();
        public delegate void RectEditedByUserEventHandler();

        public event PageDisplayedEventHandler PageDisplayed;
        public event AfterZoomChangeEventHandler AfterZoomChange;
        public event RectEditedByUserEventHandler RectEditedByUser;

        // ---- settings the designers write; kept as set ----

        public bool AllowDropFile { get; set; }
        public bool AnimateGIF { get; set; }
        public bool AnnotationDropShadow { get; set; }
        public bool ContinuousViewMode { get; set; }
        public bool DisplayQualityAuto { get; set; }
        public bool EnableICM { get; set; }
        public bool EnableMenu { get; set; }
        public bool EnableMouseWheel { get; set; } = true;
        public bool EnabledProgressBar { get; set; }
        public bool ForceScrollBars { get; set; }
        public bool ForceTemporaryModeForImage { get; set; }
        public bool ForceTemporaryModeForPDF { get; set; }
        public float Gamma { get; set; } = 1f;
        public bool HQAnnotationRendering { get; set; }
        public bool IgnoreDocumentResolution { get; set; }
        public bool KeepDocumentPosition { get; set; }
        public bool LockViewer { get; set; }
        public int MagnifierHeight { get; set; }
        public int MagnifierWidth { get; set; }
        public float MagnifierZoomX { get; set; }
        public float MagnifierZoomY { get; set; }
        public bool OptimizeDrawingSpeed { get; set; }
        public bool PdfDisplayFormField { get; set; }
        public bool PdfEnableFileLinks { get; set; }
        public bool PdfEnableLinks { get; set; }
        public bool PdfShowDialogForPassword { get; set; }
        public bool PdfVerifyDigitalCertificates { get; set; }
        public Color RectBorderColor { get; set; } = Color.Blue;
        public int RectBorderSize { get; set; } = 1;
        public bool RectIsEditable { get; set; } = true;
        public bool RegionsAreEditable { get; set; }
        public bool ScrollBars { get { return AutoScroll; } set { AutoScroll = value; } }
        public short ScrollLargeChange { get; set; } = 50;
        public short ScrollSmallChange { get; set; } = 1;
        public bool SilentMode { get; set; }
        public bool ZoomCenterAtMousePosition { get; set; }
        public int ZoomStep { get; set; } = 25;

        /// <summary>The zoom factor (1 = 100%); setting it switches to a custom zoom.</summary>
        public double Zoom
        {
            get { return zoom; }
            set
            {
                if (value <= 0)
                    return;
                fit = FitMode.Custom;
                SetZoom(value);
            }
        }

        private void SetZoom(double value)
        {
            bool changed = Math.Abs(zoom - value) > 1e-9;
            zoom = value;
            Layout2();
            if (changed && AfterZoomChange != null)
                AfterZoomChange();
        }

        public int PageCount { get { return pdf != null ? SafePdfPageCount() : imagePages.Count; } }
        /// <summary>The shown PDF's bytes (null when an image is shown).</summary>
        protected byte[] PdfData { get { return pdf; } }
        public int CurrentPage { get { return page; } }
        public double VerticalResolution { get { return shown == null ? 96 : shown.VerticalResolution; } }
        public double HorizontalResolution { get { return shown == null ? 96 : shown.HorizontalResolution; } }
        public Bitmap ShownPage { get { return shown; } }

        private int SafePdfPageCount()
        {
            try { return PdfPages.PageCount(pdf, null); } catch (Exception) { return 0; }
        }

        // ---- showing documents ----

        protected int ShowFile(string path)
        {
            try
            {
                byte[] data = File.ReadAllBytes(path);
                CloseDocument();
                if (PdfPages.IsPdf(data))
                {
                    pdf = data;
                    if (SafePdfPageCount() == 0)
                        throw new InvalidDataException("The PDF could not be opened.");
                }
                else
                    imagePages.AddRange(ImageStore.Load(data).Pages);
                return DisplayPage(1);
            }
            catch (FileNotFoundException) { return 10; }
            catch (Exception) { return 1; }
        }

        protected int ShowImage(int imageId)
        {
            GdImage image = ImageStore.Get(imageId);
            if (image == null)
                return 2;
            CloseDocument();
            // Each page is copied, so later edits to the image behind this id do not show up after
            // Redraw, which only repaints these copies. GdPicture's viewer draws the image itself
            // and shows such edits on Redraw.
            foreach (Bitmap p in image.Pages)
                imagePages.Add(new Bitmap(p));
            return DisplayPage(image.CurrentPage + 1);
        }

        /// <summary>Shows page number (1-based).</summary>
        public int DisplayPage(int number)
        {
            if (number < 1 || number > PageCount)
                return 2;
            page = number;
            if (pdf != null)
            {
                Bitmap old = shown;
                shown = PdfPages.Render(pdf, null, page - 1, 150);
                if (old != null) old.Dispose();
            }
            else
                shown = imagePages[page - 1];
            ApplyFit();
            Invalidate();
            if (PageDisplayed != null)
                PageDisplayed();
            return 0;
        }

        public bool DisplayNextPage() { return DisplayPage(page + 1) == 0; }
        public bool DisplayPreviousPage() { return DisplayPage(page - 1) == 0; }

        public void CloseDocument()
        {
            if (pdf != null && shown != null)
                shown.Dispose();
            foreach (Bitmap p in imagePages)
                p.Dispose();
            imagePages.Clear();
            pdf = null;
            shown = null;
            page = 1;
            rect = null;
            AutoScrollMinSize = Size.Empty;
            Invalidate();
        }

        public void Clear() { CloseDocument(); }

        public void Redraw() { Invalidate(); }

        /// <summary>A thumbnail of page number (1-based) as a new image id.</summary>
        protected int Thumbnail(int width, int height, int number, Color backColor)
        {
            if (number < 1 || number > PageCount)
                return 0;
            Bitmap source = pdf != null ? PdfPages.Render(pdf, null, number - 1, 72) : imagePages[number - 1];
            int id = ImageStore.Add(ImageOps.Thumbnail(source, width, height, backColor));
            if (pdf != null)
                source.Dispose();
            return id;
        }

        /// <summary>The document's pages as images (rendered for PDF).</summary>
        protected List<Bitmap> AllPages(float dpi)
        {
            var pages = new List<Bitmap>();
            for (int i = 1; i <= PageCount; i++)
                pages.Add(pdf != null ? PdfPages.Render(pdf, null, i - 1, dpi) : new Bitmap(imagePages[i - 1]));
            return pages;
        }

        protected void ReplaceShownPage(Bitmap image)
        {
            if (pdf != null)
            {
                // Rendering a PDF page again would lose what was drawn on it: keep the document as images from here.
                List<Bitmap> pages = AllPages(150);
                pages[page - 1].Dispose();
                pages[page - 1] = image;
                int keep = page;
                CloseDocument();
                imagePages.AddRange(pages);
                DisplayPage(keep);
            }
            else
            {
                imagePages[page - 1].Dispose();
                imagePages[page - 1] = image;
                shown = image;
                Invalidate();
            }
        }

        // ---- zoom and layout ----

        protected void ApplyFit()
        {
            if (shown == null)
                return;
            Size area = ClientSize;
            switch (fit)
            {
                case FitMode.ActualSize: SetZoom(1.0); break;
                case FitMode.Page: SetZoom(Math.Max(0.01, Math.Min((double)area.Width / shown.Width, (double)area.Height / shown.Height))); break;
                case FitMode.Width: SetZoom(Math.Max(0.01, (double)(area.Width - SystemInformation.VerticalScrollBarWidth) / shown.Width)); break;
                case FitMode.Height: SetZoom(Math.Max(0.01, (double)area.Height / shown.Height)); break;
                default: Layout2(); break;
            }
        }

        protected void SetFit(FitMode mode)
        {
            fit = mode;
            ApplyFit();
        }

        private void Layout2()
        {
            AutoScrollMinSize = shown == null ? Size.Empty : new Size((int)(shown.Width * zoom), (int)(shown.Height * zoom));
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            ApplyFit();
        }

        /// <summary>Where the page's top-left corner is drawn, in control coordinates.</summary>
        private Point Origin
        {
            get
            {
                if (shown == null)
                    return Point.Empty;
                int w = (int)(shown.Width * zoom), h = (int)(shown.Height * zoom);
                return new Point(w < ClientSize.Width ? (ClientSize.Width - w) / 2 : AutoScrollPosition.X,
                                 h < ClientSize.Height ? (ClientSize.Height - h) / 2 : AutoScrollPosition.Y);
            }
        }

        protected Point ToDocument(Point client)
        {
            Point o = Origin;
            return new Point((int)((client.X - o.X) / zoom), (int)((client.Y - o.Y) / zoom));
        }

        private Rectangle ToClient(Rectangle document)
        {
            Point o = Origin;
            return new Rectangle(o.X + (int)(document.X * zoom), o.Y + (int)(document.Y * zoom), (int)(document.Width * zoom), (int)(document.Height * zoom));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (shown == null)
                return;
            Point o = Origin;
            e.Graphics.InterpolationMode = zoom < 1 ? InterpolationMode.HighQualityBilinear : InterpolationMode.NearestNeighbor;
            e.Graphics.DrawImage(shown, o.X, o.Y, (int)(shown.Width * zoom), (int)(shown.Height * zoom));
            PaintOverlays(e.Graphics, zoom, o);
            if (rect != null)
                using (var pen = new Pen(RectBorderColor, Math.Max(1, RectBorderSize)) { DashStyle = DashStyle.Dash })
                    e.Graphics.DrawRectangle(pen, ToClient(rect.Value));
        }

        /// <summary>Drawn over the page (annotations in the GdPicture10 viewer).</summary>
        protected virtual void PaintOverlays(Graphics g, double scale, Point origin) { }

        // ---- mouse: selection, pan, zoom, wheel ----

        public int GetMouseLeftInDocument() { return mouseInDocument.X; }
        public int GetMouseTopInDocument() { return mouseInDocument.Y; }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            if (e.Button == MouseButtons.Left && shown != null && !LockViewer)
            {
                dragging = true;
                dragStart = ToDocument(e.Location);
                panStart = e.Location;
                if (drag == DragMode.Area && RectIsEditable)
                    rect = null;
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            mouseInDocument = ToDocument(e.Location);
            if (dragging)
            {
                if (drag == DragMode.Area)
                {
                    rect = Rectangle.FromLTRB(Math.Min(dragStart.X, mouseInDocument.X), Math.Min(dragStart.Y, mouseInDocument.Y), Math.Max(dragStart.X, mouseInDocument.X), Math.Max(dragStart.Y, mouseInDocument.Y));
                    Invalidate();
                }
                else if (drag == DragMode.Pan)
                {
                    AutoScrollPosition = new Point(-AutoScrollPosition.X - (e.X - panStart.X), -AutoScrollPosition.Y - (e.Y - panStart.Y));
                    panStart = e.Location;
                }
            }
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (dragging)
            {
                dragging = false;
                if (drag == DragMode.Area && rect != null)
                {
                    Rectangle r = Rectangle.Intersect(rect.Value, new Rectangle(0, 0, shown.Width, shown.Height));
                    rect = r.Width > 1 && r.Height > 1 ? r : (Rectangle?)null;
                    Invalidate();
                    if (rect != null && RectEditedByUser != null)
                        RectEditedByUser();
                }
                else if (drag == DragMode.Zoom)
                {
                    fit = FitMode.Custom;
                    SetZoom(zoom * (1 + ZoomStep / 100.0));
                }
            }
            base.OnMouseUp(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (!EnableMouseWheel || shown == null)
            {
                base.OnMouseWheel(e);
                return;
            }
            if (wheel == WheelMode.Zoom)
            {
                fit = FitMode.Custom;
                SetZoom(e.Delta > 0 ? zoom * (1 + ZoomStep / 100.0) : zoom / (1 + ZoomStep / 100.0));
            }
            else if (wheel == WheelMode.Page)
                DisplayPage(page + (e.Delta > 0 ? -1 : 1));
            else
                base.OnMouseWheel(e);
        }

        // ---- the selection rectangle, in document pixels ----

        public bool IsRect() { return rect != null; }

        public void GetRectCoordinatesOnDocument(ref int left, ref int top, ref int width, ref int height)
        {
            Rectangle r = rect ?? Rectangle.Empty;
            left = r.X; top = r.Y; width = r.Width; height = r.Height;
        }

        public void SetRectCoordinatesOnDocument(int left, int top, int width, int height)
        {
            rect = new Rectangle(left, top, width, height);
            Invalidate();
        }

        /// <summary>Scrolls so that the selection rectangle is in the middle of the view.</summary>
        public void CenterOnRect()
        {
            if (rect == null || shown == null)
                return;
            Rectangle r = rect.Value;
            int x = (int)((r.X + r.Width / 2.0) * zoom) - ClientSize.Width / 2;
            int y = (int)((r.Y + r.Height / 2.0) * zoom) - ClientSize.Height / 2;
            AutoScrollPosition = new Point(Math.Max(0, x), Math.Max(0, y));
            Invalidate();
        }

        public void ClearRect()
        {
            rect = null;
            Invalidate();
        }

        /// <summary>The part of the page in view, in document pixels.</summary>
        public void GetDisplayedArea(ref int left, ref int top, ref int width, ref int height)
        {
            if (shown == null)
            {
                left = top = width = height = 0;
                return;
            }
            Point a = ToDocument(Point.Empty), b = ToDocument(new Point(ClientSize.Width, ClientSize.Height));
            Rectangle r = Rectangle.Intersect(Rectangle.FromLTRB(a.X, a.Y, b.X, b.Y), new Rectangle(0, 0, shown.Width, shown.Height));
            left = r.X; top = r.Y; width = r.Width; height = r.Height;
        }

        // ---- licence keys and the built-in context menu (there is none here) ----

        public void SetLicenseNumber(string key) { }
        public void SetLicenseNumberUpgrade(string oldKey, string newKey) { }
        public void RemoveItemMenu(int item) { }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                CloseDocument();
            base.Dispose(disposing);
        }
    }
}
