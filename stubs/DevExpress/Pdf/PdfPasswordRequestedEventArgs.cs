// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Pdf.PdfPasswordRequestedEventArgs.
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

namespace DevExpress.Pdf
{
    /// <summary>Raised when a loaded PDF asks for a password.</summary>
    public class PdfPasswordRequestedEventArgs : EventArgs
    {
    }
}
