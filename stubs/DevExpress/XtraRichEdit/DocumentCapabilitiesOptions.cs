// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.DocumentCapabilitiesOptions.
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
    /// <summary>Which document elements a rich edit control allows.</summary>
    public class DocumentCapabilitiesOptions
    {
        public DocumentCapability Bookmarks { get; set; }
    }
}
