// Stand-in for GdPicture's GdPicture.TiffCompression enumeration: the compression of a TIFF file (codes as TIFF numbers them).
namespace GdPicture
{
    public enum TiffCompression
    {
        TiffCompressionAUTO = -1,
        TiffCompressionNONE = 1,
        TiffCompressionCCITT3 = 3,
        TiffCompressionCCITT4 = 4,
        TiffCompressionLZW = 5,
        TiffCompressionJPEG = 7,
        TiffCompressionPACKBITS = 32773,
        CompressionCCITT4 = 4,
        CompressionLZW = 5,
    }
}
