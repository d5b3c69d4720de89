// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.DetailReportBand.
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
    /// <summary>A report inside a report: its own bands over its own data, printed after each master row
    /// (in Level order with the other detail reports).</summary>
    public class DetailReportBand : Band
    {
        public DetailReportBand()
        {
            Bands = new BandCollection(this);
        }

        public BandCollection Bands { get; }
        public object DataSource { get; set; }
        public string DataMember { get; set; } = "";
        public int Level { get; set; }
    }
}
