// Stand-in for GdPicture's GdPicture.TwainLanguage enumeration: the language an application tells the TWAIN source.
namespace GdPicture
{
    public enum TwainLanguage
    {
        TWLG_ENGLISH_USA = 13,
    }
}
