// Stand-in helper for the PDF editor controls: page ranges as users type them ("1-3,5", "7", "" for all).
using System;
using System.Collections.Generic;

namespace VSPDFEditorStandIn
{
    internal static class PageRange
    {
        /// <summary>The 1-based page numbers the range names, in order, within 1..count.</summary>
        public static List<int> Parse(string range, int count)
        {
            var pages = new List<int>();
            if (string.IsNullOrWhiteSpace(range) || range.Trim() == "*")
            {
                for (int i = 1; i <= count; i++) pages.Add(i);
                return pages;
            }
            foreach (string part in range.Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] ends = part.Split('-');
                int from = int.Parse(ends[0].Trim());
                int to = ends.Length > 1 && ends[1].Trim() != "" ? int.Parse(ends[1].Trim()) : (ends.Length > 1 ? count : from);
                for (int p = Math.Max(1, from); p <= Math.Min(count, to); p++)
                    pages.Add(p);
            }
            return pages;
        }
    }
}
