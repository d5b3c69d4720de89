// Stand-in for the DevExpress WinForms suite (not served by any registry): GraphicsInfoArgs.
using System.Drawing;

namespace DevExpress.Utils.Drawing
{
    /// <summary>Drawing information with bounds (base of the grids' view info rows).</summary>
    public class GraphicsInfoArgs : ObjectInfoArgs
    {
        public GraphicsInfoArgs() { }
        public GraphicsInfoArgs(GraphicsCache cache, Rectangle bounds) : base(cache, bounds, ObjectState.Normal) { }
    }
}
