// Stand-in for the DevExpress WinForms suite (not served by any registry): the scale factors XtraForm.ScaleDPI gives.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    /// <summary>How much larger than at 96 DPI the control's screen draws.</summary>
    public class ScaleDPIInfo
    {
        public ScaleDPIInfo(Control control)
        {
            using (Graphics g = control.CreateGraphics())
            {
                ScaleFactorHorz = g.DpiX / 96f;
                ScaleFactorVert = g.DpiY / 96f;
            }
        }

        public float ScaleFactorHorz { get; private set; }
        public float ScaleFactorVert { get; private set; }
    }
}
