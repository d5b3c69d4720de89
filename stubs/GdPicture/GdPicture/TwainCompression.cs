// Stand-in for GdPicture's GdPicture.TwainCompression enumeration: the compression of a TWAIN file transfer (TWAIN's ICAP_COMPRESSION codes).
namespace GdPicture
{
    public enum TwainCompression
    {
        Twcp_None = 0,
        Twcp_JPEG = 6,
        Twcp_LZW = 2,
    }
}
