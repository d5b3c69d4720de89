// Stand-in for GdPicture's GdPicture.GdViewer control: the viewer body (GdPictureStandIn.ViewerCore) with this
// version's zoom and mouse modes, text search on a PDF's pages and coloured regions laid over the page.
using System.Collections.Generic;
using System.Drawing;
using GdPictureStandIn;

namespace GdPicture
{
    public class GdViewer : ViewerCore
    {
        private ViewerZoomMode zoomMode = ViewerZoomMode.vzmCustom;
        private ViewerMouseMode mouseMode = ViewerMouseMode.MouseModeDefault;

        public ViewerZoomMode ZoomMode
        {
            get { return zoomMode; }
            set
            {
                zoomMode = value;
                switch (value)
                {
                    case ViewerZoomMode.vzmActualSize: SetFit(FitMode.ActualSize); break;
                    case ViewerZoomMode.vzmFitPage: SetFit(FitMode.Page); break;
                    case ViewerZoomMode.vzmFitWidth: SetFit(FitMode.Width); break;
                    case ViewerZoomMode.vzmFitHeight: SetFit(FitMode.Height); break;
                    default: SetFit(FitMode.Custom); break;
                }
            }
        }

        public ViewerMouseMode MouseMode
        {
            get { return mouseMode; }
            set
            {
                mouseMode = value;
                drag = value == ViewerMouseMode.MouseModeAreaSelection || value == ViewerMouseMode.vmmArea ? DragMode.Area
                     : value == ViewerMouseMode.vmmPan ? DragMode.Pan : value == ViewerMouseMode.vmmZoom ? DragMode.Zoom : DragMode.None;
            }
        }

        public GdPictureStatus DisplayFromFile(string path) { return (GdPictureStatus)ShowFile(path); }
        public GdPictureStatus DisplayFromGdPictureImage(int imageId) { return (GdPictureStatus)ShowImage(imageId); }

        private sealed class Region
        {
            public RectangleF Inches;
            public ForegroundMixMode Mode;
            public Color Color;
            public int Page;
        }

        private readonly List<Region> regions = new List<Region>();

        public Color ARGB(int alpha, int red, int green, int blue) { return Color.FromArgb(alpha, red, green, blue); }

        /// <summary>
        /// Finds the occurrence-th (1-based) place the text stands on the PDF page (1-based): its box in
        /// inches from the page's top left (left, top, width, height). False when there is none, or no PDF.
        /// </summary>
        public bool PdfSearchText(int page, string text, int occurrence, bool caseSensitive, ref float left, ref float top, ref float width, ref float height)
        {
            if (PdfData == null || page < 1 || page > PageCount)
                return false;
            RectangleF box;
            if (!PdfPages.FindText(PdfData, null, page - 1, text, occurrence, caseSensitive, out box))
                return false;
            left = box.X; top = box.Y; width = box.Width; height = box.Height;
            return true;
        }

        /// <summary>A coloured area (inches from the top left) laid over the current page; gives its number.</summary>
        public int AddRegionInches(string name, float left, float top, float width, float height, ForegroundMixMode mode, Color color)
        {
            regions.Add(new Region { Inches = new RectangleF(left, top, width, height), Mode = mode, Color = color, Page = CurrentPage });
            Invalidate();
            return regions.Count;
        }

        public void RemoveAllRegions()
        {
            regions.Clear();
            Invalidate();
        }

        /// <summary>The selection rectangle set in inches from the page's top left.</summary>
        public void SetRectCoordinatesOnDocumentInches(float left, float top, float width, float height)
        {
            double dpiX = HorizontalResolution, dpiY = VerticalResolution;
            SetRectCoordinatesOnDocument((int)(left * dpiX), (int)(top * dpiY), (int)(width * dpiX), (int)(height * dpiY));
        }

        protected override void PaintOverlays(Graphics g, double scale, Point origin)
        {
            double dpiX = HorizontalResolution, dpiY = VerticalResolution;
            foreach (Region r in regions)
            {
                if (r.Page != CurrentPage)
                    continue;
                var area = new RectangleF((float)(origin.X + r.Inches.X * dpiX * scale), (float)(origin.Y + r.Inches.Y * dpiY * scale),
                                          (float)(r.Inches.Width * dpiX * scale), (float)(r.Inches.Height * dpiY * scale));
                // A highlighter lets the page show through; a copy pen covers it.
                Color c = r.Mode == ForegroundMixMode.ForegroundMixModeMASKPEN ? Color.FromArgb(110, r.Color) : r.Color;
                using (var brush = new SolidBrush(c))
                    g.FillRectangle(brush, area);
            }
        }

        /// <summary>A thumbnail of page number (1-based) as a new GdPicture image id.</summary>
        public int GetPageThumbnail(int width, int height, int page, Color backColor) { return Thumbnail(width, height, page, backColor); }
    }
}
