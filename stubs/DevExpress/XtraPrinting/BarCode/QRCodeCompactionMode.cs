// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.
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

namespace DevExpress.XtraPrinting.BarCode
{
    /// <summary>How a QR code encodes its text.</summary>
    public enum QRCodeCompactionMode
    {
        AlphaNumeric = 0,
        Numeric = 1,
        Byte = 2
    }
}
