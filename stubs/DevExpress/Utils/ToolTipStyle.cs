// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipStyle.
namespace DevExpress.Utils
{
    public enum ToolTipStyle { Default = 0, WindowsXP = 1, Windows7 = 2 }
}
