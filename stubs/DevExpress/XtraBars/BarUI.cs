// Part of the stand-in for the DevExpress WinForms suite (XtraBars): fills real WinForms menus and toolbars from links.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    internal static class BarUI
    {
        // Replaces the entries of a menu or toolbar by entries for the given links.
        public static void Fill(ToolStripItemCollection target, BarItemLinkCollection links, BarPlace place)
        {
            Clear(target);
            Append(target, links, place, false);
        }

        private static void Append(ToolStripItemCollection target, BarItemLinkCollection links, BarPlace place, bool groupFirst)
        {
            bool first = true;
            foreach (BarItemLink link in links.ToArray())
            {
                bool beginGroup = link.BeginGroup || (first && groupFirst);
                first = false;
                BarLinkContainerItem container = link.Item as BarLinkContainerItem;
                if (container != null && container.ExpandsInline)
                {
                    if (link.Visible && link.Item.IsShown) Append(target, container.ItemLinks, place, beginGroup && target.Count > 0);
                    continue;
                }
                ToolStripSeparator separator = null;
                if (beginGroup && target.Count > 0)
                {
                    separator = new ToolStripSeparator();
                    target.Add(separator);
                }
                ToolStripItem entry = link.Item.CreateEntry(link, place);
                target.Add(entry);
                link.Item.Track(new BarEntry(link, entry, place) { Separator = separator });
            }
        }

        // Disposes the entries of a menu or toolbar (which also forgets them in their items).
        public static void Clear(ToolStripItemCollection target)
        {
            ToolStripItem[] old = new ToolStripItem[target.Count];
            target.CopyTo(old, 0);
            target.Clear();
            foreach (ToolStripItem item in old) item.Dispose();
        }

        // A bold, inactive heading line of a menu.
        public static ToolStripItem Heading(string text)
        {
            ToolStripLabel heading = new ToolStripLabel(text);
            heading.Font = new Font(heading.Font, FontStyle.Bold);
            return heading;
        }

        // The image a list (ImageList or image collection) holds at an index, or null.
        public static Image ImageAt(object images, int index)
        {
            if (images == null || index < 0) return null;
            ImageList list = images as ImageList;
            if (list != null) return index < list.Images.Count ? list.Images[index] : null;
            System.Collections.IList plain = images as System.Collections.IList;
            if (plain != null) return index < plain.Count ? plain[index] as Image : null;
            return null;
        }
    }
}
