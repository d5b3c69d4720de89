// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRTableRowCollection.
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
    /// <summary>The rows of a report table.</summary>
    public class XRTableRowCollection : Collection<XRTableRow>
    {
        private readonly XRControl owner;

        public XRTableRowCollection(XRControl owner)
        {
            this.owner = owner;
        }

        public void AddRange(XRTableRow[] rows)
        {
            foreach (XRTableRow r in rows) Add(r);
        }

        protected override void InsertItem(int index, XRTableRow item)
        {
            item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
