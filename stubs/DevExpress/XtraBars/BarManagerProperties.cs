// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarManagerProperties, shared bar settings of a
// bar-and-docking controller (remembered).
namespace DevExpress.XtraBars
{
    public class BarManagerProperties
    {
        public bool AllowLinkLighting { get; set; } = true;
        public int BarItemVertIndent { get; set; } = -1;
        public int BarItemHorzIndent { get; set; } = -1;
    }
}
