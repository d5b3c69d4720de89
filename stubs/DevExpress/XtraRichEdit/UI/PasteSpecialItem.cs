// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.PasteSpecialItem.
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
    /// <summary>A rich-edit bar command (Paste) applied to the selection of the controller's editor.</summary>
    public class PasteSpecialItem : BarButtonItem, IRichEditItem
    {
        public PasteSpecialItem()
        {
            ItemClick += (s, e) => RichEditCommands.Run("Paste", RichEditControl);
        }

        RichEditControl IRichEditItem.RichEditControl
        {
            get { return RichEditControl; }
            set { RichEditControl = value; }
        }

        internal RichEditControl RichEditControl { get; set; }
    }
}
