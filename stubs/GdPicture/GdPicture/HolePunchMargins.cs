// Stand-in for GdPicture's GdPicture.HolePunchMargins enumeration: the page margins hole punches are looked for in.
namespace GdPicture
{
    public enum HolePunchMargins
    {
        MarginLeft = 1,
        MarginRight = 2,
        MarginTop = 4,
        MarginBottom = 8,
        MarginAll = 15
    }
}
