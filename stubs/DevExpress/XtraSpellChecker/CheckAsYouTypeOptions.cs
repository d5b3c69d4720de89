// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraSpellChecker.CheckAsYouTypeOptions.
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
    /// <summary>Settings of checking while typing: underline color, which controls are watched.</summary>
    public class CheckAsYouTypeOptions
    {
        public Color Color { get; set; } = Color.Red;
        public bool CheckControlsInParentContainer { get; set; }
    }
}
