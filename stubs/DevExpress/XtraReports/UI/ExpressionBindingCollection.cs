// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.ExpressionBindingCollection.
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
    /// <summary>The expression bindings of a control.</summary>
    public class ExpressionBindingCollection : Collection<ExpressionBinding>
    {
        public void AddRange(ExpressionBinding[] bindings)
        {
            foreach (ExpressionBinding b in bindings) Add(b);
        }
    }
}
