// Stand-in for the DevExpress WinForms suite (not served by any registry): TextEditCustomHighlightTextEventArgs.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.XtraEditors
{
    /// <summary>Asks which parts of an editor's text to highlight; handlers call HighlightRange.</summary>
    public class TextEditCustomHighlightTextEventArgs : EventArgs
    {
        public TextEditCustomHighlightTextEventArgs(string text) { Text = text ?? ""; }
        public string Text { get; }
        internal List<Tuple<int, int, Color>> Ranges { get; } = new List<Tuple<int, int, Color>>();
        public void HighlightRange(int start, int length, Color foreColor) { Ranges.Add(Tuple.Create(start, length, foreColor)); }
    }
}
