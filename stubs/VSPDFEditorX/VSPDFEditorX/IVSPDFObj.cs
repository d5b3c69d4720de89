// Stand-in for the VSPDFEditorX ActiveX's IVSPDFObj: an object on a page (its box in points, its pen and brush).
namespace VSPDFEditorX
{
    public interface IVSPDFObj
    {
        void getBounds(ref double left, ref double top, ref double right, ref double bottom);
        void setBounds(double left, double top, double right, double bottom);
        IVSPDFPenObj getPen { get; }
        IVSPDFSolidBrushObj getBrush { get; }
    }
}
