// Stand-in helper for GdPicture's viewer: how the viewer sizes the page, whichever version's mode names set it.
namespace GdPictureStandIn
{
    public enum FitMode { Custom, ActualSize, Page, Width, Height }
}
