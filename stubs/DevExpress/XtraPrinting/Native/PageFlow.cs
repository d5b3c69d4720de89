// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.PageFlow.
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

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Places blocks down the pages of a printing system, starting a new page when one does not fit.</summary>
    internal class PageFlow
    {
        private readonly PrintingSystem ps;
        private readonly SizeF pageSize;
        private readonly RectangleF content;
        private Page current;
        private float y;
        private float bottom;

        public PageFlow(PrintingSystem ps, SizeF pageSize, RectangleF content)
        {
            this.ps = ps;
            this.pageSize = pageSize;
            this.content = content;
        }

        /// <summary>Called on every new page: adds the page header and footer, and returns the heights they take
        /// at the top and at the bottom of the content area.</summary>
        public Func<Page, PageFlow, Tuple<float, float>> PageStarted;

        public Page CurrentPage => current;
        public float Left => content.Left;
        public float Width => content.Width;

        public void NewPage()
        {
            current = new Page(pageSize) { ContentBounds = content };
            ps.Pages.Add(current);
            y = content.Top;
            bottom = content.Bottom;
            if (PageStarted != null)
            {
                Tuple<float, float> used = PageStarted(current, this);
                y += used.Item1;
                bottom -= used.Item2;
            }
            pageTop = y;
        }

        private float pageTop;

        /// <summary>Puts items directly on the current page at an absolute position.</summary>
        public void Place(Page page, Block block, float top)
        {
            foreach (PageItem item in block.Items)
                page.Items.Add(item.Offset(content.Left, top));
        }

        public void Add(Block block)
        {
            if (current == null) NewPage();
            if (y + block.Height > bottom + 0.01f && y > pageTop + 0.01f)
                NewPage();
            if (y + block.Height <= bottom + 0.01f || block.Items.Count == 0)
            {
                Place(current, block, y);
                y += block.Height;
                return;
            }
            // Taller than a page: cut between items.
            float offset = 0;
            foreach (PageItem item in block.Items.OrderBy(i => i.Bounds.Top))
            {
                if (y + item.Bounds.Bottom - offset > bottom + 0.01f && item.Bounds.Top - offset > 0.01f)
                {
                    NewPage();
                    offset = item.Bounds.Top;
                }
                current.Items.Add(item.Offset(content.Left, y - offset));
            }
            y += block.Height - offset;
        }

        /// <summary>Makes sure at least one page exists.</summary>
        public void Finish()
        {
            if (current == null) NewPage();
        }
    }
}
