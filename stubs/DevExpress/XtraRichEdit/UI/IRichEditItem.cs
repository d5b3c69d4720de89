// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.IRichEditItem.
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

namespace DevExpress.XtraRichEdit.UI
{
    /// <summary>A bar item that works on the editor of its rich-edit bar controller.</summary>
    internal interface IRichEditItem
    {
        RichEditControl RichEditControl { get; set; }
    }
}
