// Stand-in for GdPicture's GdPicture10.GdPicturePDF: the same PDF engine as GdPicture.GdPicturePDF, answering
// in this version's status type.
namespace GdPicture10
{
    public class GdPicturePDF : GdPicture.GdPicturePDF
    {
        public new GdPictureStatus GetStat() { return (GdPictureStatus)base.GetStat(); }
        public new GdPictureStatus LoadFromFile(string path, bool loadInMemory) { return (GdPictureStatus)base.LoadFromFile(path, loadInMemory); }
        public new GdPictureStatus SelectPage(int page) { return (GdPictureStatus)base.SelectPage(page); }
        public new GdPictureStatus SaveToFile(string path) { return (GdPictureStatus)base.SaveToFile(path); }
        public new GdPictureStatus CloseDocument() { return (GdPictureStatus)base.CloseDocument(); }
        public new GdPictureStatus RemoveSignature(int idx) { return (GdPictureStatus)base.RemoveSignature(idx); }
    }
}
