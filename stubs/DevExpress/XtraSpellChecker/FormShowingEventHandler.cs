// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraSpellChecker.FormShowingEventHandler.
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
    /// <summary>Handles a spell checker form about to show.</summary>
    public delegate void FormShowingEventHandler(object sender, FormShowingEventArgs e);
}
