// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraSpellChecker.FormShowingEventArgs.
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

namespace DevExpress.XtraSpellChecker
{
    /// <summary>Raised before the spell checker shows a form; Handled keeps the form from showing.</summary>
    public class FormShowingEventArgs : EventArgs
    {
        public bool Handled { get; set; }
    }
}
