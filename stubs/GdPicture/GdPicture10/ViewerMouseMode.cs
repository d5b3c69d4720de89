// Stand-in for GdPicture's GdPicture10.ViewerMouseMode enumeration: what a mouse drag does in the viewer.
namespace GdPicture10
{
    public enum ViewerMouseMode
    {
        MouseModeDefault = 0,
        MouseModeAreaSelection = 1,
        MouseModePan = 2,
        ViewerMouseModeAreaZoom = 3,
        ViewerMouseModeRectangleSelection = 4,
        mouseModeFreeMode = 5,
        mouseModeRect = 6,
        mouseModeZoom = 7,
    }
}
