// Stand-in for GdPicture's GdPicture.ViewerZoomMode enumeration: how the viewer sizes the page.
namespace GdPicture
{
    public enum ViewerZoomMode
    {
        vzmCustom = 0,
        vzmActualSize = 1,
        vzmFitPage = 2,
        vzmFitWidth = 3,
        vzmFitHeight = 4,
        ZoomModeHeightViewer = 4,
    }
}
