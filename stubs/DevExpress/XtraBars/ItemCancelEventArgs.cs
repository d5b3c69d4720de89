// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.ItemCancelEventArgs.
using System.ComponentModel;

namespace DevExpress.XtraBars
{
    public class ItemCancelEventArgs : CancelEventArgs
    {
        public ItemCancelEventArgs(BarItem item, BarItemLink link)
        {
            Item = item;
            Link = link;
        }

        public BarItem Item { get; private set; }
        public BarItemLink Link { get; private set; }
    }
}
