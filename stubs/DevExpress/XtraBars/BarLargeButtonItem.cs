// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarLargeButtonItem, a toolbar button showing its
// large image above its caption.
namespace DevExpress.XtraBars
{
    public class BarLargeButtonItem : BarButtonItem
    {
        public BarLargeButtonItem()
        {
        }

        public BarLargeButtonItem(BarManager manager, string caption) : base(manager, caption)
        {
        }

        public System.Drawing.Size MinSize { get; set; }

        internal override bool IsLarge(BarPlace place)
        {
            return place == BarPlace.Toolbar;
        }
    }
}
