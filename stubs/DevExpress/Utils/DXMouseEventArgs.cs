// Stand-in for the DevExpress WinForms suite (not served by any registry): DXMouseEventArgs.
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Mouse arguments that a handler can mark as handled.</summary>
    public class DXMouseEventArgs : MouseEventArgs
    {
        public DXMouseEventArgs(MouseButtons button, int clicks, int x, int y, int delta) : base(button, clicks, x, y, delta) { }
        public bool Handled { get; set; }

        /// <summary>The arguments as DXMouseEventArgs (the same object when they are already).</summary>
        public static DXMouseEventArgs GetMouseArgs(MouseEventArgs e)
        {
            if (e is DXMouseEventArgs d) return d;
            return e == null ? null : new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
        }

        public static DXMouseEventArgs GetMouseArgs(Control control, System.EventArgs e)
        {
            if (e is MouseEventArgs m) return GetMouseArgs(m);
            var p = control.PointToClient(Control.MousePosition);
            return new DXMouseEventArgs(Control.MouseButtons, 1, p.X, p.Y, 0);
        }
    }
}
