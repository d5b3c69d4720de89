// Stand-in for the DevExpress WinForms suite (not served by any registry): BorderPainter.
using System.Drawing;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraEditors.ViewInfo
{
    /// <summary>The editors' 3-D border (2 pixels on each side).</summary>
    public class BorderPainter : ObjectPainter
    {
        public override Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e)
        {
            var r = e.Bounds;
            r.Inflate(2, 2);
            return r;
        }
    }
}
