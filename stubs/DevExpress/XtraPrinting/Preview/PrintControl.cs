// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Preview.PrintControl.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraPrinting.Preview
{
    /// <summary>Shows a printing system's pages one below the other, zoomable and scrollable.</summary>
    public class PrintControl : ScrollableControl
    {
        private PrintingSystem printingSystem;
        private float zoom = 1f;

        public PrintControl()
        {
            AutoScroll = true;
            BackColor = Color.FromArgb(160, 160, 160);
            DoubleBuffered = true;
            ResizeRedraw = true;
        }

        public bool ShowPageMargins { get; set; } = true;

        public PrintingSystem PrintingSystem
        {
            get { return printingSystem; }
            set
            {
                if (printingSystem != null) printingSystem.DocumentChanged -= OnDocumentChanged;
                printingSystem = value;
                if (printingSystem != null) printingSystem.DocumentChanged += OnDocumentChanged;
                UpdateExtent();
            }
        }

        public float Zoom
        {
            get { return zoom; }
            set
            {
                zoom = Math.Max(0.1f, Math.Min(5f, value));
                UpdateExtent();
            }
        }

        private const int Gap = 16;

        private float Scale100 => zoom * DeviceDpi() / 100f;

        private float DeviceDpi()
        {
            using (Graphics g = CreateGraphics()) return g.DpiX;
        }

        private void OnDocumentChanged(object sender, EventArgs e)
        {
            UpdateExtent();
        }

        private void UpdateExtent()
        {
            if (printingSystem == null || !IsHandleCreated && !Created)
            {
                Invalidate();
                return;
            }
            float s = Scale100;
            int w = 0, h = Gap;
            foreach (Page p in printingSystem.Pages)
            {
                w = Math.Max(w, (int)(p.PageSize.Width * s) + 2 * Gap);
                h += (int)(p.PageSize.Height * s) + Gap;
            }
            AutoScrollMinSize = new Size(w, h);
            Invalidate();
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            UpdateExtent();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (printingSystem == null) return;
            float s = Scale100;
            int y = Gap + AutoScrollPosition.Y;
            foreach (Page p in printingSystem.Pages)
            {
                int pw = (int)(p.PageSize.Width * s), ph = (int)(p.PageSize.Height * s);
                int x = Math.Max(Gap, (ClientSize.Width - pw) / 2) + AutoScrollPosition.X;
                var rect = new Rectangle(x, y, pw, ph);
                if (rect.IntersectsWith(e.ClipRectangle))
                {
                    e.Graphics.FillRectangle(Brushes.DimGray, x + 3, y + 3, pw, ph);
                    GraphicsState st = e.Graphics.Save();
                    e.Graphics.TranslateTransform(x, y);
                    PageRenderer.Draw(e.Graphics, p, s);
                    if (ShowPageMargins && !p.ContentBounds.IsEmpty)
                        using (var pen = new Pen(Color.LightGray) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dot })
                            e.Graphics.DrawRectangle(pen, p.ContentBounds.X * s, p.ContentBounds.Y * s, p.ContentBounds.Width * s, p.ContentBounds.Height * s);
                    e.Graphics.Restore(st);
                }
                y += ph + Gap;
            }
        }
    }
}
