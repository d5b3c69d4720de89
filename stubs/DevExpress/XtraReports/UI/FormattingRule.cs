// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.FormattingRule.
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

namespace DevExpress.XtraReports.UI
{
    /// <summary>An appearance a control can take on; the files give no rule a condition, so none applies when printing.</summary>
    public class FormattingRule : Component
    {
        public string Name { get; set; }
        public Formatting Formatting { get; } = new Formatting();
    }
}
