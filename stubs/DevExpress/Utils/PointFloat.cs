// Stand-in for the DevExpress WinForms suite (not served by any registry): PointFloat.
using System.Drawing;

namespace DevExpress.Utils
{
    /// <summary>A point with float coordinates.</summary>
    public struct PointFloat
    {
        public static readonly PointFloat Empty = new PointFloat();
        public PointFloat(float x, float y) { X = x; Y = y; }
        public PointFloat(PointF p) { X = p.X; Y = p.Y; }
        public float X { get; set; }
        public float Y { get; set; }
        public bool IsEmpty => X == 0 && Y == 0;
        public static implicit operator PointF(PointFloat p) => new PointF(p.X, p.Y);
        public static implicit operator PointFloat(PointF p) => new PointFloat(p.X, p.Y);
        public override string ToString() => "{X=" + X + ", Y=" + Y + "}";
    }
}
