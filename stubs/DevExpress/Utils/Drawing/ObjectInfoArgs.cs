// Stand-in for the DevExpress WinForms suite (not served by any registry): ObjectInfoArgs.
using System.Drawing;

namespace DevExpress.Utils.Drawing
{
    /// <summary>What a painter draws: where, on what, in which state.</summary>
    public class ObjectInfoArgs
    {
        public ObjectInfoArgs() { }
        public ObjectInfoArgs(GraphicsCache cache) { Cache = cache; }
        public ObjectInfoArgs(GraphicsCache cache, Rectangle bounds, ObjectState state) { Cache = cache; Bounds = bounds; State = state; }
        public GraphicsCache Cache { get; set; }
        public Graphics Graphics { get => Cache?.Graphics; set => Cache = value == null ? null : new GraphicsCache(value); }
        public Rectangle Bounds { get; set; }
        public ObjectState State { get; set; }
    }
}
