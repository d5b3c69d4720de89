// Stand-in for the DevExpress WinForms suite (not served by any registry): LayoutControlItem.
namespace DevExpress.XtraLayout
{
    /// <summary>A layout item holding a control.</summary>
    public class LayoutControlItem : BaseLayoutItem
    {
        public System.Windows.Forms.Control Control { get; set; }
    }
}
