// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.DocumentLayoutUnit.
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

namespace DevExpress.XtraRichEdit
{
    /// <summary>Unit of a rich edit control's layout.</summary>
    public enum DocumentLayoutUnit
    {
        Document = 0,
        Twip = 1,
        Pixel = 2
    }
}
