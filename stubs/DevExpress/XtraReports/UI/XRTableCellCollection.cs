// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRTableCellCollection.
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
    /// <summary>The cells of a table row.</summary>
    public class XRTableCellCollection : Collection<XRTableCell>
    {
        private readonly XRControl owner;

        public XRTableCellCollection(XRControl owner)
        {
            this.owner = owner;
        }

        public void AddRange(XRTableCell[] cells)
        {
            foreach (XRTableCell c in cells) Add(c);
        }

        protected override void InsertItem(int index, XRTableCell item)
        {
            item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
