// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRPictureBox.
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
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Drawing;

namespace DevExpress.XtraReports.UI
{
    /// <summary>A picture of a report.</summary>
    public class XRPictureBox : XRControl
    {
        private Image image;

        public Image Image
        {
            get { return image ?? ImageSource?.Image; }
            set { image = value; }
        }

        public ImageSource ImageSource { get; set; }
        public ImageAlignment ImageAlignment { get; set; }
        public ImageSizeMode Sizing { get; set; }
    }
}
