// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.Block.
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
    /// <summary>Items laid out from y = 0 down to Height, placed on a page as one piece when they fit.</summary>
    internal class Block
    {
        public readonly List<PageItem> Items = new List<PageItem>();
        public float Height;
    }
}
