// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraSpellChecker.SpellCheckMode.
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
    /// <summary>When the spell checker checks: on request, or while the user types.</summary>
    public enum SpellCheckMode
    {
        OnDemand = 0,
        AsYouType = 1
    }
}
