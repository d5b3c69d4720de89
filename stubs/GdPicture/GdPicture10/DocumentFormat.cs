// Stand-in for GdPicture's GdPicture10.DocumentFormat enumeration: the file format of an image.
namespace GdPicture10
{
    public enum DocumentFormat
    {
        DocumentFormatUNKNOWN = 0,
        DocumentFormatBMP = 1,
        DocumentFormatJPEG = 2,
        DocumentFormatPNG = 3,
        DocumentFormatGIF = 4,
        DocumentFormatTIFF = 5,
        DocumentFormatPDF = 6,
        DocumentFormatJBIG2 = 100,
    }
}
