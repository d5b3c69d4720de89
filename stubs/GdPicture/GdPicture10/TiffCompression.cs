// Stand-in for GdPicture's GdPicture10.TiffCompression enumeration: the compression of a TIFF file (codes as TIFF numbers them).
namespace GdPicture10
{
    public enum TiffCompression
    {
        TiffCompressionAUTO = -1,
        TiffCompressionNONE = 1,
        TiffCompressionCCITT3 = 3,
        TiffCompressionCCITT4 = 4,
        TiffCompressionLZW = 5,
        TiffCompressionJPEG = 7,
    }
}
