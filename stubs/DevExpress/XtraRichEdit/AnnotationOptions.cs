// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.AnnotationOptions.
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
    /// <summary>Annotation settings.</summary>
    public class AnnotationOptions
    {
        public CommentOptions Comments { get; } = new CommentOptions();
    }
}
