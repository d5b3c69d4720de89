// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon.GalleryItemGroup, a captioned group of
// gallery items.
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItemGroup
    {
        public string Caption { get; set; }
        public object Tag { get; set; }
    }
}
