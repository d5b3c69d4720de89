// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.FontBar.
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
using DevExpress.XtraBars;

namespace DevExpress.XtraRichEdit.UI
{
    /// <summary>The toolbar of the font commands of a rich edit control.</summary>
    public class FontBar : Bar
    {
        public RichEditControl Control { get; set; }
    }
}
