// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.DocumentFormat.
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
    /// <summary>File formats a rich-text document is loaded from.</summary>
    public enum DocumentFormat
    {
        Undefined = 0,
        PlainText = 1,
        Rtf = 2,
        Html = 3,
        OpenXml = 4,
        Mht = 5,
        WordML = 6,
        OpenDocument = 7,
        ePub = 8,
        Doc = 9
    }
}
