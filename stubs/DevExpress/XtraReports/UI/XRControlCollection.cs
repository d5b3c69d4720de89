// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRControlCollection.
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
    /// <summary>The child controls of a band or container; adding a control makes this owner its parent.</summary>
    public class XRControlCollection : Collection<XRControl>
    {
        private readonly XRControl owner;

        public XRControlCollection(XRControl owner)
        {
            this.owner = owner;
        }

        public void AddRange(XRControl[] items)
        {
            foreach (XRControl c in items) Add(c);
        }

        protected override void InsertItem(int index, XRControl item)
        {
            item.Parent = owner;
            base.InsertItem(index, item);
        }

        protected override void SetItem(int index, XRControl item)
        {
            item.Parent = owner;
            base.SetItem(index, item);
        }
    }
}
