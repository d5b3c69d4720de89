// Stand-in for GdPicture's GdPicture10.ViewerZoomMode enumeration: how the viewer sizes the page.
namespace GdPicture10
{
    public enum ViewerZoomMode
    {
        zoomModeCustom = 0,
        ZoomMode100 = 1,
        ZoomModeFitToViewer = 2,
        ZoomModeWidthViewer = 3,
        ZoomModeHeightViewer = 4,
        zoomModeStandard = 5,
        zoomModeFitPage = 6,
        zoomModeFitWidth = 7,
        zoomModeFitHeight = 8,
    }
}
