// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.TabsPosition.
namespace DevExpress.XtraBars.Docking
{
    public enum TabsPosition
    {
        Bottom = 0,
        Top = 1,
        Left = 2,
        Right = 3
    }
}
