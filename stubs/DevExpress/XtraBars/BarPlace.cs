// Part of the stand-in for the DevExpress WinForms suite (XtraBars): where a bar item link is shown as a real WinForms entry.
namespace DevExpress.XtraBars
{
    internal enum BarPlace
    {
        Menu,
        MainMenu,
        Toolbar,
        StatusBar
    }
}
