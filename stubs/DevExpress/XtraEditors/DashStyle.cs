// Stand-in for the DevExpress WinForms suite (not served by any registry): DashStyle.
namespace DevExpress.XtraEditors
{
    public enum DashStyle { Solid = 0, Dash = 1, Dot = 2, DashDot = 3, DashDotDot = 4 }
}
