// Stand-in for GdPicture's GdPicture10.GdPictureImaging: the same image engine as GdPicture.GdPictureImaging,
// answering in this version's status and format types.
namespace GdPicture10
{
    public class GdPictureImaging : GdPicture.GdPictureImaging
    {
        public new GdPictureStatus GetStat() { return (GdPictureStatus)base.GetStat(); }
        public new DocumentFormat GetImageFormat(int id) { return (DocumentFormat)base.GetImageFormat(id); }
        public new GdPictureStatus ReleaseGdPictureImage(int id) { return (GdPictureStatus)base.ReleaseGdPictureImage(id); }
        public new GdPictureStatus TiffSelectPage(int id, int page) { return (GdPictureStatus)base.TiffSelectPage(id, page); }
        public new GdPictureStatus JBIG2SelectPage(int id, int page) { return (GdPictureStatus)base.JBIG2SelectPage(id, page); }
        public GdPictureStatus SaveAsTIFF(int id, string path, TiffCompression compression) { return (GdPictureStatus)base.SaveAsTIFF(id, path, (GdPicture.TiffCompression)compression); }
    }
}
