// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.RichEditControlOptions.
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

namespace DevExpress.XtraRichEdit
{
    /// <summary>The option groups of a rich edit control.</summary>
    public class RichEditControlOptions
    {
        public AnnotationOptions Annotations { get; } = new AnnotationOptions();
        public RichEditBehaviorOptions Behavior { get; } = new RichEditBehaviorOptions();
        public DocumentCapabilitiesOptions DocumentCapabilities { get; } = new DocumentCapabilitiesOptions();
        public PrintingOptions Printing { get; } = new PrintingOptions();
    }
}
