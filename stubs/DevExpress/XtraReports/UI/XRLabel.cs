// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRLabel.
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
    /// <summary>A text box of a report; its text can come from data bindings or expressions.</summary>
    public class XRLabel : XRControl
    {
        public bool Multiline { get; set; }
        public bool WordWrap { get; set; } = true;
        public bool CanGrow { get; set; } = true;
        public bool CanShrink { get; set; }
        public ValueSuppressType ProcessNullValues { get; set; } = ValueSuppressType.Leave;
        public ProcessDuplicatesMode ProcessDuplicatesMode { get; set; } = ProcessDuplicatesMode.Leave;
        public string TextFormatString { get; set; } = "";
        public XRSummary Summary { get; set; } = new XRSummary();
    }
}
