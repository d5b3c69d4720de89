// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.ClearFormattingItem.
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
    /// <summary>A rich-edit bar command (ClearFormatting) applied to the selection of the controller's editor.</summary>
    public class ClearFormattingItem : BarButtonItem, IRichEditItem
    {
        public ClearFormattingItem()
        {
            ItemClick += (s, e) => RichEditCommands.Run("ClearFormatting", RichEditControl);
        }

        RichEditControl IRichEditItem.RichEditControl
        {
            get { return RichEditControl; }
            set { RichEditControl = value; }
        }

        internal RichEditControl RichEditControl { get; set; }
    }
}
