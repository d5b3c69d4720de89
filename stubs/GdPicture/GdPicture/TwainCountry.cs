// Stand-in for GdPicture's GdPicture.TwainCountry enumeration: the country an application tells the TWAIN source.
namespace GdPicture
{
    public enum TwainCountry
    {
        TWCY_USA = 1,
    }
}
