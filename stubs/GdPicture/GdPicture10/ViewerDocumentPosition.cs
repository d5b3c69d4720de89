// Stand-in for GdPicture's GdPicture10.ViewerDocumentPosition enumeration: where the viewer puts a page larger than its window (kept as set).
namespace GdPicture10
{
    public enum ViewerDocumentPosition
    {
        DocumentPositionTopLeft = 0,
        DocumentPositionTopCenter = 1,
        DocumentPositionMiddleCenter = 2,
    }
}
