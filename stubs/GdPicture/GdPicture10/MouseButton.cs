// Stand-in for GdPicture's GdPicture10.MouseButton enumeration: the mouse button the viewer's mouse mode answers to.
namespace GdPicture10
{
    public enum MouseButton
    {
        MouseButtonNone = 0,
        MouseButtonLeft = 1,
        MouseButtonRight = 2,
        MouseButtonMiddle = 3,
    }
}
