// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.CommandVisibility.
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
    /// <summary>Whether a preview command's button shows.</summary>
    [Flags]
    public enum CommandVisibility
    {
        None = 0,
        Toolbar = 1,
        Menu = 2,
        All = 3
    }
}
