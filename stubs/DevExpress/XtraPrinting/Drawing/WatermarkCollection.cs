// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Drawing.WatermarkCollection.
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
using System.Collections.ObjectModel;

namespace DevExpress.XtraPrinting.Drawing
{
    /// <summary>The watermarks of a report.</summary>
    public class WatermarkCollection : Collection<Watermark>
    {
        public void AddRange(Watermark[] items)
        {
            foreach (Watermark w in items) Add(w);
        }
    }
}
