// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.Native.RowContext.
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

namespace DevExpress.XtraReports.Native
{
    /// <summary>The data row a band is printed for, with the rows of its group and of its report.</summary>
    internal class RowContext
    {
        public object Row;
        public PropertyDescriptorCollection Props;
        public IList<object> GroupRows = new List<object>();
        public IList<object> ReportRows = new List<object>();

        public object Field(string name)
        {
            return Field(Row, name);
        }

        public object Field(object row, string name)
        {
            if (row == null || Props == null || string.IsNullOrEmpty(name)) return null;
            PropertyDescriptor pd = Props.Find(name, true);
            if (pd == null && name.Contains("."))
                pd = Props.Find(name.Substring(name.LastIndexOf('.') + 1), true);
            return pd?.GetValue(row);
        }
    }
}
