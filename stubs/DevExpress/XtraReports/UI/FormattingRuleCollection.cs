// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.FormattingRuleCollection.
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
using System.Collections.ObjectModel;

namespace DevExpress.XtraReports.UI
{
    /// <summary>The formatting rules of a control, or the rule sheet of a report.</summary>
    public class FormattingRuleCollection : Collection<FormattingRule>
    {
        public void AddRange(FormattingRule[] rules)
        {
            foreach (FormattingRule r in rules) Add(r);
        }
    }
}
