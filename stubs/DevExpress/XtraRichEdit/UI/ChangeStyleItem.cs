// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.ChangeStyleItem.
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
    /// <summary>A rich-edit bar command the RichTextBox-based editor has no counterpart for: shown disabled.</summary>
    public class ChangeStyleItem : BarEditItem, IRichEditItem
    {
        public ChangeStyleItem()
        {
            Enabled = false;
        }

        RichEditControl IRichEditItem.RichEditControl { get; set; }
    }
}
