// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.ScriptLanguage.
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

namespace DevExpress.XtraReports
{
    /// <summary>Language of a report's scripts.</summary>
    public enum ScriptLanguage
    {
        CSharp = 0,
        VisualBasic = 1,
        JScript = 2
    }
}
