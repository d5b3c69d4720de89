// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.BandCollection.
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
    /// <summary>The bands of a report or detail report; adding a band makes the owner its parent.</summary>
    public class BandCollection : Collection<Band>
    {
        private readonly XRControl owner;

        public BandCollection(XRControl owner)
        {
            this.owner = owner;
        }

        public void AddRange(Band[] bands)
        {
            foreach (Band b in bands) Add(b);
        }

        protected override void InsertItem(int index, Band item)
        {
            item.Parent = owner;
            base.InsertItem(index, item);
        }
    }
}
