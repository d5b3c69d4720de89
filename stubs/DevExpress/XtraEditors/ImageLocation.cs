// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageLocation.
namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default = 0, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight }
}
