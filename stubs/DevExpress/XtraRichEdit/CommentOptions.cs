// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.CommentOptions.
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
    /// <summary>Comment display settings.</summary>
    public class CommentOptions
    {
        public RichEditCommentVisibility Visibility { get; set; } = RichEditCommentVisibility.Auto;
    }
}
