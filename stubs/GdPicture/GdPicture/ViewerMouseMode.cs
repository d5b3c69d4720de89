// Stand-in for GdPicture's GdPicture.ViewerMouseMode enumeration: what a mouse drag does in the viewer.
namespace GdPicture
{
    public enum ViewerMouseMode
    {
        MouseModeDefault = 0,
        MouseModeAreaSelection = 1,
        vmmPan = 2,
        vmmZoom = 3,
        vmmArea = 4,
    }
}
