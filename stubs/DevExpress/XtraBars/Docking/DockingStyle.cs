// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.DockingStyle.
namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle
    {
        Float = 0,
        Top = 1,
        Bottom = 2,
        Left = 3,
        Right = 4,
        Fill = 5
    }
}
