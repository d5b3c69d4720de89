// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.EmailOptions.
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

namespace DevExpress.XtraPrinting
{
    /// <summary>Addressing of a document sent by e-mail from the preview.</summary>
    public class EmailOptions
    {
        public string RecipientAddress { get; set; } = "";
        public string RecipientName { get; set; } = "";
        public string Subject { get; set; } = "";
        public string Body { get; set; } = "";
    }
}
