// Stand-in for GdPicture's GdPicture10.ViewerDocumentAlignment enumeration: where the viewer puts a page smaller than its window (kept as set; the stand-in centres it).
namespace GdPicture10
{
    public enum ViewerDocumentAlignment
    {
        DocumentAlignmentTopLeft = 0,
        DocumentAlignmentTopCenter = 1,
        DocumentAlignmentTopRight = 2,
        DocumentAlignmentMiddleLeft = 3,
        DocumentAlignmentMiddleCenter = 4,
        DocumentAlignmentMiddleRight = 5,
        DocumentAlignmentBottomLeft = 6,
        DocumentAlignmentBottomCenter = 7,
        DocumentAlignmentBottomRight = 8,
    }
}
