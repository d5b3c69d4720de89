// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipAnchor.
namespace DevExpress.Utils
{
    public enum ToolTipAnchor { Default = 0, Object = 1, Cursor = 2 }
}
