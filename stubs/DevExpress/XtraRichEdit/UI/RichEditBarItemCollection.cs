// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.RichEditBarItemCollection.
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
using DevExpress.XtraBars;

namespace DevExpress.XtraRichEdit.UI
{
    /// <summary>The bar items of a rich-edit bar controller; each added item works on the controller's editor.</summary>
    public class RichEditBarItemCollection : Collection<BarItem>
    {
        private readonly RichEditBarController owner;

        internal RichEditBarItemCollection(RichEditBarController owner)
        {
            this.owner = owner;
        }

        protected override void InsertItem(int index, BarItem item)
        {
            base.InsertItem(index, item);
            if (item is IRichEditItem r) r.RichEditControl = owner.Control;
        }
    }
}
