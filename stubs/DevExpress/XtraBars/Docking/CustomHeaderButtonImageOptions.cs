// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.CustomHeaderButtonImageOptions.
using System.Drawing;

namespace DevExpress.XtraBars.Docking
{
    public class CustomHeaderButtonImageOptions
    {
        public Image Image { get; set; }
    }
}
