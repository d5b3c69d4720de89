// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.DocumentCapability.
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
    /// <summary>Whether an editing feature is on.</summary>
    public enum DocumentCapability
    {
        Default = 0,
        Disabled = 1,
        Enabled = 2,
        Hidden = 3
    }
}
