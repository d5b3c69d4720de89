// Stand-in for GdPicture's GdPicture10.GdViewer control: the viewer body (GdPictureStandIn.ViewerCore) with this
// version's modes, plus annotations per page: drawn over the page, selected, moved and resized with the mouse
// in annotation editor mode, burned into the page, and the document saved as PDF (PDFsharp).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using GdPicture10.Annotations;
using GdPictureStandIn;

namespace GdPicture10
{
    public class GdViewer : ViewerCore
    {
        private ViewerZoomMode zoomMode = ViewerZoomMode.zoomModeCustom;
        private ViewerMouseMode mouseMode = ViewerMouseMode.MouseModeDefault;
        private ViewerMouseWheelMode wheelMode = ViewerMouseWheelMode.MouseWheelModeZoom;
        private readonly Dictionary<int, AnnotationManager> annotations = new Dictionary<int, AnnotationManager>();
        private bool annotationEditor;
        private int selected = -1;
        private bool moving, resizing;
        private PointF grab;

        public delegate void AnnotationClickedEventHandler(int AnnotationIdx);
        public delegate void AnnotationResizedEventHandler(int AnnotationIdx);
        public event AnnotationClickedEventHandler AnnotationClicked;
        public event AnnotationResizedEventHandler AnnotationResized;

        public DisplayQuality DisplayQuality { get; set; }
        public ViewerDocumentAlignment DocumentAlignment { get; set; }
        public ViewerDocumentPosition DocumentPosition { get; set; }
        public MouseButton MouseButtonForMouseMode { get; set; } = MouseButton.MouseButtonLeft;

        public ViewerZoomMode ZoomMode
        {
            get { return zoomMode; }
            set
            {
                zoomMode = value;
                switch (value)
                {
                    case ViewerZoomMode.ZoomMode100: case ViewerZoomMode.zoomModeStandard: SetFit(FitMode.ActualSize); break;
                    case ViewerZoomMode.ZoomModeFitToViewer: case ViewerZoomMode.zoomModeFitPage: SetFit(FitMode.Page); break;
                    case ViewerZoomMode.ZoomModeWidthViewer: case ViewerZoomMode.zoomModeFitWidth: SetFit(FitMode.Width); break;
                    case ViewerZoomMode.ZoomModeHeightViewer: case ViewerZoomMode.zoomModeFitHeight: SetFit(FitMode.Height); break;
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
                switch (value)
                {
                    case ViewerMouseMode.MouseModeAreaSelection: case ViewerMouseMode.ViewerMouseModeRectangleSelection: case ViewerMouseMode.mouseModeRect: drag = DragMode.Area; break;
                    case ViewerMouseMode.MouseModePan: drag = DragMode.Pan; break;
                    case ViewerMouseMode.ViewerMouseModeAreaZoom: case ViewerMouseMode.mouseModeZoom: drag = DragMode.Zoom; break;
                    default: drag = DragMode.None; break;
                }
            }
        }

        public ViewerMouseWheelMode MouseWheelMode
        {
            get { return wheelMode; }
            set
            {
                wheelMode = value;
                wheel = value == ViewerMouseWheelMode.MouseWheelModeZoom || value == ViewerMouseWheelMode.mouseWheelZooming ? WheelMode.Zoom
                      : value == ViewerMouseWheelMode.mouseWheelPageChanging ? WheelMode.Page : WheelMode.Scroll;
            }
        }

        public GdPictureStatus DisplayFromFile(string path)
        {
            annotations.Clear();
            return (GdPictureStatus)ShowFile(path);
        }

        public GdPictureStatus DisplayFromGdPictureImage(int imageId)
        {
            annotations.Clear();
            return (GdPictureStatus)ShowImage(imageId);
        }

        public new void CloseDocument()
        {
            annotations.Clear();
            selected = -1;
            base.CloseDocument();
        }

        // ---- annotations ----

        /// <summary>The annotations of the page shown.</summary>
        public AnnotationManager GetAnnotationManager()
        {
            AnnotationManager manager;
            if (!annotations.TryGetValue(CurrentPage, out manager))
                annotations[CurrentPage] = manager = new AnnotationManager();
            return manager;
        }

        public void SetAnnotationEditorMode(bool on)
        {
            annotationEditor = on;
            if (!on)
                selected = -1;
            Invalidate();
        }

        public int GetSelectedAnnotationIdx() { return selected; }

        public GdPictureStatus DeleteAnnotation(int idx)
        {
            List<Annotation> items = GetAnnotationManager().Items;
            if (idx < 0 || idx >= items.Count)
                return GdPictureStatus.InvalidParameter;
            items.RemoveAt(idx);
            selected = -1;
            Invalidate();
            return GdPictureStatus.OK;
        }

        /// <summary>Draws the shown page's annotations into the page and removes them.</summary>
        public GdPictureStatus BurnAnnotationsToPage(bool removeAfterBurn)
        {
            if (ShownPage == null)
                return GdPictureStatus.InvalidParameter;
            AnnotationManager manager = GetAnnotationManager();
            var burned = new Bitmap(ShownPage);
            Pixels.SameResolution(ShownPage, burned);
            using (Graphics g = Graphics.FromImage(burned))
                foreach (Annotation a in manager.Items)
                    a.Draw(g, burned.VerticalResolution);
            if (removeAfterBurn)
                manager.Items.Clear();
            selected = -1;
            ReplaceShownPage(burned);
            return GdPictureStatus.OK;
        }

        /// <summary>Every page of the document shown, as a PDF file.</summary>
        public GdPictureStatus SaveDocumentToPDF(string path)
        {
            try
            {
                List<Bitmap> pages = AllPages(150);
                try
                {
                    File.WriteAllBytes(path, PdfWriter.FromImages(pages, "", "", "", "", ""));
                }
                finally
                {
                    foreach (Bitmap p in pages)
                        p.Dispose();
                }
                return GdPictureStatus.OK;
            }
            catch (Exception)
            {
                return GdPictureStatus.GenericError;
            }
        }

        protected override void PaintOverlays(Graphics g, double scale, Point origin)
        {
            AnnotationManager manager;
            if (!annotations.TryGetValue(CurrentPage, out manager))
                return;
            var state = g.Save();
            g.TranslateTransform(origin.X, origin.Y);
            g.ScaleTransform((float)scale, (float)scale);
            float dpi = (float)VerticalResolution;
            for (int i = 0; i < manager.Items.Count; i++)
            {
                manager.Items[i].Draw(g, dpi);
                if (annotationEditor && i == selected)
                    using (var pen = new Pen(Color.DodgerBlue, (float)(1 / scale)))
                    {
                        RectangleF b = manager.Items[i].Bounds(dpi);
                        g.DrawRectangle(pen, b.X, b.Y, b.Width, b.Height);
                    }
            }
            g.Restore(state);
        }

        /// <summary>The point under the mouse on the page, in inches.</summary>
        private PointF Inches(Point client)
        {
            Point p = ToDocument(client);
            float dpi = (float)VerticalResolution;
            return new PointF(p.X / dpi, p.Y / dpi);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (annotationEditor && e.Button == MouseButtons.Left && !LockViewer)
            {
                PointF at = Inches(e.Location);
                List<Annotation> items = GetAnnotationManager().Items;
                for (int i = items.Count - 1; i >= 0; i--)
                {
                    Annotation a = items[i];
                    var b = new RectangleF(a.Left, a.Top, a.Width, a.Height);
                    if (!a.CanSelect || !b.Contains(at))
                        continue;
                    selected = i;
                    float corner = 0.15f;
                    resizing = a.CanResize && at.X > b.Right - corner && at.Y > b.Bottom - corner;
                    moving = !resizing && a.CanMove;
                    grab = new PointF(at.X - a.Left, at.Y - a.Top);
                    Invalidate();
                    if (AnnotationClicked != null)
                        AnnotationClicked(i);
                    return;
                }
                selected = -1;
                Invalidate();
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if ((moving || resizing) && selected >= 0)
            {
                PointF at = Inches(e.Location);
                Annotation a = GetAnnotationManager().Items[selected];
                if (moving)
                {
                    a.Left = at.X - grab.X;
                    a.Top = at.Y - grab.Y;
                }
                else
                {
                    a.Width = Math.Max(0.05f, at.X - a.Left);
                    a.Height = Math.Max(0.05f, at.Y - a.Top);
                }
                Invalidate();
                return;
            }
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (resizing && selected >= 0 && AnnotationResized != null)
                AnnotationResized(selected);
            if (moving || resizing)
            {
                moving = resizing = false;
                Invalidate();
                return;
            }
            base.OnMouseUp(e);
        }
    }
}
