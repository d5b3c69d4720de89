// Stand-in helper for GdPicture's viewer: what a drag with the mouse does in the viewer, whichever version's mode names set it.
namespace GdPictureStandIn
{
    public enum DragMode { None, Area, Pan, Zoom }
}
