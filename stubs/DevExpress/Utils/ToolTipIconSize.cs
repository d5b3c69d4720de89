// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipIconSize.
namespace DevExpress.Utils
{
    public enum ToolTipIconSize { Small = 0, Large = 1 }
}
