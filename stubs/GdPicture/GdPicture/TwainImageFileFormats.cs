// Stand-in for GdPicture's GdPicture.TwainImageFileFormats enumeration: the file format of a TWAIN file transfer (TWAIN's ICAP_IMAGEFILEFORMAT codes).
namespace GdPicture
{
    public enum TwainImageFileFormats
    {
        TwFF_TIFF = 0,
        TwFF_BMP = 2,
        TwFF_JFIF = 4,
        TwFF_PNG = 7,
    }
}
