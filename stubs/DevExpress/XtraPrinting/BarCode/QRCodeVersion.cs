// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.BarCode.QRCodeVersion.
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
    /// <summary>Size (version) of a QR code; AutoVersion picks the smallest that holds the text.</summary>
    public enum QRCodeVersion
    {
        AutoVersion = 0,
        Version1, Version2, Version3, Version4, Version5, Version6, Version7, Version8, Version9, Version10,
        Version11, Version12, Version13, Version14, Version15, Version16, Version17, Version18, Version19, Version20,
        Version21, Version22, Version23, Version24, Version25, Version26, Version27, Version28, Version29, Version30,
        Version31, Version32, Version33, Version34, Version35, Version36, Version37, Version38, Version39, Version40
    }
}
