// Stand-in for GdPicture's GdPicture10.FontStyle enumeration: the style of a font the SDK draws text with (System.Drawing's values).
namespace GdPicture10
{
    public enum FontStyle
    {
        FontStyleRegular = 0,
        FontStyleBold = 1,
        FontStyleItalic = 2,
        FontStyleUnderline = 4,
        FontStyleStrikeout = 8,
    }
}
