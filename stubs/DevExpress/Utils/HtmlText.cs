// Stand-in for the DevExpress WinForms suite (not served by any registry): HtmlText.
using System.Text.RegularExpressions;

namespace DevExpress.Utils
{
    /// <summary>Turns the suite's simple HTML-like markup (&lt;b&gt;, &lt;color=...&gt;, &lt;br&gt;, &lt;href=...&gt; ...) into plain text.</summary>
    internal static class HtmlText
    {
        static readonly Regex Br = new Regex(@"<br\s*/?>", RegexOptions.IgnoreCase);
        static readonly Regex Tag = new Regex(@"</?[a-zA-Z][^<>]*>");

        public static string ToPlain(string text)
        {
            if (string.IsNullOrEmpty(text) || text.IndexOf('<') < 0) return text;
            text = Br.Replace(text, "\n");
            text = Tag.Replace(text, "");
            return text.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&").Replace("&nbsp;", " ");
        }
    }
}
