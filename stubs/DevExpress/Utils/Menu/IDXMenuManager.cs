// Stand-in for the DevExpress WinForms suite (not served by any registry): IDXMenuManager.
namespace DevExpress.Utils.Menu
{
    /// <summary>Something that shows menus for a control (a bar manager or ribbon). Editors keep it; their own menus are WinForms menus.</summary>
    public interface IDXMenuManager
    {
    }
}
