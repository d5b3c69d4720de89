// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.PageArea.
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
using System.Collections.Specialized;

namespace DevExpress.XtraPrinting
{
    /// <summary>Text printed on every page above or below the content: Content[0] at the left, [1] centred, [2] at the right.</summary>
    public class PageArea
    {
        public StringCollection Content { get; } = new StringCollection();
        public Font Font { get; set; } = new Font("Tahoma", 9f);
        public BrickAlignment LineAlignment { get; set; } = BrickAlignment.Near;
    }
}
