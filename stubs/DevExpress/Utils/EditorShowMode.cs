// Stand-in for the DevExpress WinForms suite (not served by any registry): EditorShowMode.
namespace DevExpress.Utils
{
    public enum EditorShowMode { Default = 0, MouseDown = 1, MouseUp = 2, Click = 3, MouseDownFocused = 4 }
}
