// Stand-in for the DevExpress ASP.NET suite (not served by any registry): CommonUtils.
using System;
using System.Linq;

namespace DevExpress.Web.ASPxClasses.Internal
{
    public static class CommonUtils
    {
        /// <summary>One placeholder per data column, separated by "; " ("{0}; {1}; {2}"); right to left
        /// lists the columns from the last one.</summary>
        public static string GetDefaultTextFormatString(int columnCount, bool rightToLeft)
        {
            var placeholders = Enumerable.Range(0, columnCount).Select(i => "{" + i + "}");
            if (rightToLeft)
                placeholders = placeholders.Reverse();
            return string.Join("; ", placeholders);
        }

        /// <summary>The text of a collapsed expandable row in the property grid: empty, not the type name.</summary>
        public static string GetObjectText(object obj)
        {
            return string.Empty;
        }
    }
}
