// Stand-in for GdPicture's GdPicture10.GdPictureStatus enumeration: the result of an SDK call.
namespace GdPicture10
{
    public enum GdPictureStatus
    {
        OK = 0,
        GenericError = 1,
        InvalidParameter = 2,
        OutOfMemory = 3,
        FileNotFound = 10,
        UnsupportedImageFormat = 12,
        InvalidImage = 13,
        TwainError = 50,
        OCRError = 60,
        PDFError = 70,
        PDFPasswordRequired = 71,
        NotImplemented = 99,
    }
}
