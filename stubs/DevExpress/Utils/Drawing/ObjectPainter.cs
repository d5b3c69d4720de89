// Stand-in for the DevExpress WinForms suite (not served by any registry): ObjectPainter.
namespace DevExpress.Utils.Drawing
{
    /// <summary>Base of painters: draws an object described by ObjectInfoArgs.</summary>
    public class ObjectPainter
    {
        public virtual void DrawObject(ObjectInfoArgs e) { }
        /// <summary>The object's bounds for the given client bounds (no frame: the same).</summary>
        public virtual System.Drawing.Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e) => e.Bounds;
    }
}
