// Stand-in for GdPicture's GdPicture.TwainPixelType enumeration: the pixel type a TWAIN source scans in (TWAIN's ICAP_PIXELTYPE codes).
namespace GdPicture
{
    public enum TwainPixelType
    {
        TWPT_BW = 0,
        TwPixelType_BW = 0,
        TwPixelType_GRAY = 1,
        TwPixelType_RGB = 2,
    }
}
