// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipTitleItem.
namespace DevExpress.Utils
{
    public class ToolTipTitleItem : ToolTipItem
    {
    }
}
