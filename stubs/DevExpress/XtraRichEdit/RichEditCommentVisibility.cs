// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.RichEditCommentVisibility.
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
    /// <summary>Whether comments show.</summary>
    public enum RichEditCommentVisibility
    {
        Auto = 0,
        Visible = 1,
        Hidden = 2
    }
}
