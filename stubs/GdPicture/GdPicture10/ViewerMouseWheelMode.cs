// Stand-in for GdPicture's GdPicture10.ViewerMouseWheelMode enumeration: what the mouse wheel does in the viewer.
namespace GdPicture10
{
    public enum ViewerMouseWheelMode
    {
        MouseWheelModeZoom = 0,
        MouseWheelModeVerticalScroll = 1,
        mouseWheelPageChanging = 2,
        mouseWheelPageScrolling = 3,
        mouseWheelZooming = 4,
    }
}
