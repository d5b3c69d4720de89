// Stand-in for the DevExpress WinForms suite (not served by any registry): SuperToolTip.
using System.Text;

namespace DevExpress.Utils
{
    /// <summary>A tooltip made of several items (title, text, separators); shown as their plain text by a real ToolTip.</summary>
    public class SuperToolTip
    {
        public SuperToolTip() { }
        public ToolTipItemCollection Items { get; } = new ToolTipItemCollection();
        public DefaultBoolean AllowHtmlText { get; set; }
        public object Padding { get; set; }
        public bool IsEmpty => Items.Count == 0;

        public void Setup(SuperToolTipSetupArgs info)
        {
            Items.Clear();
            if (info == null) return;
            if (!string.IsNullOrEmpty(info.Title.Text)) Items.Add(info.Title);
            if (!string.IsNullOrEmpty(info.Contents.Text)) Items.Add(info.Contents);
            if (!string.IsNullOrEmpty(info.Footer.Text))
            {
                if (info.ShowFooterSeparator) Items.Add(new ToolTipSeparatorItem());
                Items.Add(info.Footer);
            }
        }

        /// <summary>The items' text, one per line.</summary>
        public override string ToString()
        {
            var sb = new StringBuilder();
            foreach (BaseToolTipItem i in Items)
            {
                if (i is ToolTipSeparatorItem) { sb.AppendLine(); continue; }
                if (sb.Length > 0 && !(sb[sb.Length - 1] == '\n')) sb.AppendLine();
                sb.Append(i.PlainText);
            }
            return sb.ToString();
        }
    }
}
