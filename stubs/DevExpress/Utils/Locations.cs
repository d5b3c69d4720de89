// Stand-in for the DevExpress WinForms suite (not served by any registry): Locations.
namespace DevExpress.Utils
{
    public enum Locations { Default = 0, Top = 1, Bottom = 2, Left = 3, Right = 4 }
}
