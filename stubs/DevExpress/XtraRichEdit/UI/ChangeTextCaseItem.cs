// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.ChangeTextCaseItem.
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
    /// <summary>The menu of the text case commands.</summary>
    public class ChangeTextCaseItem : BarSubItem, IRichEditItem
    {
        public ChangeTextCaseItem()
        {
        }

        RichEditControl IRichEditItem.RichEditControl { get; set; }
    }
}
