// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipType.
namespace DevExpress.Utils
{
    public enum ToolTipType { Default = 0, Standard = 1, SuperTip = 2, Flyout = 3 }
}
