// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarCheckItem, a checkable menu item or toolbar button.
namespace DevExpress.XtraBars
{
    public class BarCheckItem : BarBaseButtonItem
    {
        public BarCheckItem()
        {
        }

        public BarCheckItem(BarManager manager, bool check)
        {
            Manager = manager;
            Checked = check;
        }

        public BarCheckItem(BarManager manager) : this(manager, false)
        {
        }

        public event ItemClickEventHandler CheckedChanged;

        public bool Checked
        {
            get { return IsDown; }
            set { IsDown = value; }
        }

        public bool BindableChecked
        {
            get { return Checked; }
            set { Checked = value; }
        }

        internal override bool Checkable
        {
            get { return true; }
        }

        internal override void OnDownChanged()
        {
            CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, Links.Length > 0 ? Links[0] : null));
        }
    }
}
