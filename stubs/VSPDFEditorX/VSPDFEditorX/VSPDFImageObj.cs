// Stand-in for the VSPDFEditorX ActiveX's VSPDFImageObj: an image object whose picture comes from a file.
namespace VSPDFEditorX
{
    public interface VSPDFImageObj : IVSPDFImageObj
    {
        void loadFromFile(string path);
    }
}
