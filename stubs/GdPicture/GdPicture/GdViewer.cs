// Stand-in for GdPicture's GdPicture.GdViewer control: the viewer body (GdPictureStandIn.ViewerCore) with this
// version's zoom and mouse modes.
using System.Drawing;
using GdPictureStandIn;

namespace GdPicture
{
    public class GdViewer : ViewerCore
    {
        private ViewerZoomMode zoomMode = ViewerZoomMode.vzmCustom;
        private ViewerMouseMode mouseMode = ViewerMouseMode.MouseModeDefault;

        public ViewerZoomMode ZoomMode
        {
            get { return zoomMode; }
            set
            {
                zoomMode = value;
                switch (value)
                {
                    case ViewerZoomMode.vzmActualSize: SetFit(FitMode.ActualSize); break;
                    case ViewerZoomMode.vzmFitPage: SetFit(FitMode.Page); break;
                    case ViewerZoomMode.vzmFitWidth: SetFit(FitMode.Width); break;
                    case ViewerZoomMode.vzmFitHeight: SetFit(FitMode.Height); break;
                    default: SetFit(FitMode.Custom); break;
                }
            }
        }

        public ViewerMouseMode MouseMode
        {
            get { return mouseMode; }
            set
            {
                mouseMode = value;
                drag = value == ViewerMouseMode.MouseModeAreaSelection || value == ViewerMouseMode.vmmArea ? DragMode.Area
                     : value == ViewerMouseMode.vmmPan ? DragMode.Pan : value == ViewerMouseMode.vmmZoom ? DragMode.Zoom : DragMode.None;
            }
        }

        public GdPictureStatus DisplayFromFile(string path) { return (GdPictureStatus)ShowFile(path); }
        public GdPictureStatus DisplayFromGdPictureImage(int imageId) { return (GdPictureStatus)ShowImage(imageId); }

        /// <summary>A thumbnail of page number (1-based) as a new GdPicture image id.</summary>
        public int GetPageThumbnail(int width, int height, int page, Color backColor) { return Thumbnail(width, height, page, backColor); }
    }
}
