// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit.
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
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraRichEdit.Design
{
    /// <summary>The font size list of a rich-edit bar: the usual point sizes.</summary>
    public class RepositoryItemRichEditFontSizeEdit : RepositoryItemComboBox
    {
        public RepositoryItemRichEditFontSizeEdit()
        {
            foreach (int size in new[] { 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72 }) Items.Add(size);
        }

        public DevExpress.XtraRichEdit.RichEditControl Control { get; set; }
    }
}
