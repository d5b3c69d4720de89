// Stand-in helper for GdPicture's viewer: what the mouse wheel does in the viewer, whichever version's mode names set it.
namespace GdPictureStandIn
{
    public enum WheelMode { Zoom, Scroll, Page }
}
