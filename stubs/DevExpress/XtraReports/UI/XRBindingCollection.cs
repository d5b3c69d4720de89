// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRBindingCollection.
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
    /// <summary>The data bindings of a control.</summary>
    public class XRBindingCollection : Collection<XRBinding>
    {
        public XRBinding Add(string propertyName, object dataSource, string dataMember)
        {
            return Add(propertyName, dataSource, dataMember, null);
        }

        public XRBinding Add(string propertyName, object dataSource, string dataMember, string formatString)
        {
            var b = new XRBinding(propertyName, dataSource, dataMember, formatString);
            for (int i = Count - 1; i >= 0; i--)
                if (string.Equals(this[i].PropertyName, propertyName, StringComparison.OrdinalIgnoreCase)) RemoveAt(i);
            Add(b);
            return b;
        }
    }
}
