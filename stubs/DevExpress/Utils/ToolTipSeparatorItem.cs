// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipSeparatorItem.
namespace DevExpress.Utils
{
    public class ToolTipSeparatorItem : BaseToolTipItem
    {
        internal override string PlainText => "";
    }
}
