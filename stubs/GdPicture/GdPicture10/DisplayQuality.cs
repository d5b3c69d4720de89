// Stand-in for GdPicture's GdPicture10.DisplayQuality enumeration: how finely the viewer draws (kept as set).
namespace GdPicture10
{
    public enum DisplayQuality
    {
        DisplayQualityLow = 0,
        DisplayQualityBilinear = 1,
        DisplayQualityBicubic = 2,
        DisplayQualityHighQualityBilinear = 3,
        DisplayQualityHighQualityBicubic = 4,
    }
}
