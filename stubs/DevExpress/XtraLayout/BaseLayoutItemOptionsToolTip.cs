// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseLayoutItemOptionsToolTip.
namespace DevExpress.XtraLayout
{
    public class BaseLayoutItemOptionsToolTip
    {
        public string ToolTip { get; set; } = "";
        public string ToolTipTitle { get; set; } = "";
    }
}
