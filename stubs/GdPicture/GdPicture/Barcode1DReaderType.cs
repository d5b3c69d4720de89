// Stand-in for GdPicture's GdPicture.Barcode1DReaderType enumeration: the symbology of a 1D barcode found on an image.
namespace GdPicture
{
    public enum Barcode1DReaderType
    {
        Barcode1DReaderNone = 0,
        Barcode1DReaderIndustrial2of5 = 1,
        Barcode1DReaderInterleaved2of5 = 4,
        Barcode1DReaderCode39 = 32,
        Barcode1DReaderCodabar = 64,
        Barcode1DReaderCode128 = 4096,
        Barcode1DReaderCode93 = 8192,
        Barcode1DReaderEAN13 = 16384,
        Barcode1DReaderUPCA = 32768,
        Barcode1DReaderEAN8 = 65536,
        Barcode1DReaderUPCE = 131072,
    }
}
