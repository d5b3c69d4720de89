// Stand-in for GdPicture's GdPicture.ImageColorSpace enumeration: the colour space of an image.
namespace GdPicture
{
    public enum ImageColorSpace
    {
        ImageColorSpaceRGB = 0,
        ImageColorSpaceGRAY = 1,
        ImageColorSpaceBITONAL = 2,
    }
}
