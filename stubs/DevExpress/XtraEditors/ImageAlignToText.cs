// Stand-in for the DevExpress WinForms suite (not served by any registry): ImageAlignToText.
namespace DevExpress.XtraEditors
{
    public enum ImageAlignToText { None = 0, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight }
}
