// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Office.History.DocumentHistory.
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

namespace DevExpress.Office.History
{
    /// <summary>Undo history of a document. The files only import this namespace (013's dvDocViewer needs it to
    /// exist); no file undoes through it.</summary>
    internal static class DocumentHistory
    {
    }
}
