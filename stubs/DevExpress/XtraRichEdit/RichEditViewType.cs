// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.RichEditViewType.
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
    /// <summary>How a rich edit control lays its document out on screen.</summary>
    public enum RichEditViewType
    {
        PrintLayout = 0,
        Draft = 1,
        Simple = 2
    }
}
