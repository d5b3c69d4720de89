// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.PageItemKind.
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
    /// <summary>What a drawn item on a page is.</summary>
    internal enum PageItemKind
    {
        Box,
        Line,
        Image,
        PageInfo
    }
}
