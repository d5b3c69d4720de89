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

        /// <summary>Highlights every occurrence of the text.</summary>
        public void HighlightRanges(string text, Color foreColor, System.Globalization.CompareOptions options)
        {
            if (string.IsNullOrEmpty(text)) return;
            var compare = System.Globalization.CultureInfo.CurrentCulture.CompareInfo;
            for (int i = compare.IndexOf(Text, text, 0, options); i >= 0 && i < Text.Length; i = compare.IndexOf(Text, text, i + Math.Max(1, text.Length), options))
            {
                Ranges.Add(Tuple.Create(i, text.Length, foreColor));
                if (i + text.Length >= Text.Length) break;
            }
        }
    }
}
