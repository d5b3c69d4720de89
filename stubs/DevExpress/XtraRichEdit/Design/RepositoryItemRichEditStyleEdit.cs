// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.Design.RepositoryItemRichEditStyleEdit.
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
    /// <summary>The style list of a rich-edit bar.</summary>
    public class RepositoryItemRichEditStyleEdit : RepositoryItemComboBox
    {
        public DevExpress.XtraRichEdit.RichEditControl Control { get; set; }
    }
}
